-- AP601 seed: the codes the screens pick from, a small menu and the parameters they read.

INSERT INTO xxCode (CodeType, Code, Dscp, Remark) VALUES
  ('ShipTerm', '1', '門市自取', '1'),
  ('ShipTerm', '2', '外送', '2'),
  ('ShipTerm', '3', '分批交貨', '3'),
  ('ShipTime', '01', '10:00', ''),
  ('ShipTime', '02', '12:00', ''),
  ('ShipTime', '03', '15:00', ''),
  ('ShipTime', '04', '18:00', ''),
  ('PayType', '1', '現金', ''),
  ('PayType', '2', '信用卡', ''),
  ('PayType', '3', '匯款', ''),
  ('OrderType', '1', '一般訂單', ''),
  ('OrderType', '2', '公司訂單', ''),
  ('OrderType', 'MD', '分批交貨子單', ''),
  ('InvType', '2', '二聯式發票', ''),
  ('InvType', '3', '三聯式發票', ''),
  ('SourceID', '1', '門市', ''),
  ('SourceID', '2', '電話', ''),
  ('SourceID', '3', '網路', ''),
  ('VOIDNOTE', '客戶取消', '客戶取消', ''),
  ('VOIDNOTE', '輸入錯誤', '輸入錯誤', ''),
  ('Discount', '90%', '九折', ''),
  ('Discount', '80%', '八折', ''),
  ('Discount', 'S', '折價(輸入金額)', ''),
  ('FreeTypeCode', 'F', '公關', ''),
  ('FreeTypeCode', 'T', '試吃', ''),
  ('RETURNCODE', '1', '客訴退貨', ''),
  ('RETURNCODE', '2', '點錯', '');

-- Categories (TypeNo < 900 are shown); 10001 holds the side items of the set 下午茶套餐.
INSERT INTO MENUTYPE (TypeNo, TypeName, Price1Cap, Price2Cap, Price3Cap, Discount, Remark) VALUES
  (101, '蛋糕', '6吋', '8吋', '10吋', 0, ''),
  (102, '麵包', '單價', '', '', 0, ''),
  (103, '套餐', '單價', '', '', 0, ''),
  (10001, '套餐附餐', '單價', '', '', 0, 'X');

INSERT INTO MENUITEM (TypeNo, ItemNo, ItemName, ItemCode, ItemType, CtrlFlag, OpenCode, Price1, Price2, Price3, Remark) VALUES
  (101, 1, '草莓蛋糕', 'C001', 'NT', '', '', 450, 650, 850, ''),
  (101, 2, '巧克力蛋糕', 'C002', 'NT', '', '', 480, 680, 880, ''),
  (101, 3, '客製蛋糕', 'C003', 'NT', '', 'Y', 0, 0.01, 0.01, ''),
  (102, 1, '菠蘿麵包', 'B001', 'NT', '', '', 35, 0.01, 0.01, ''),
  (102, 2, '紅豆麵包', 'B002', 'NT', '', '', 30, 0.01, 0.01, ''),
  (102, 3, '全麥吐司', 'B003', 'NT', '', '', 60, 0.01, 0.01, ''),
  (102, 31, '法國麵包', 'B031', 'NT', '', '', 55, 0.01, 0.01, ''),
  (103, 1, '下午茶套餐', 'S001', 'S1', '', '', 250, 0.01, 0.01, ''),
  (10001, 1, '紅茶', 'D001', 'S2', 'A', '', 0, 0.01, 0.01, '下午茶套餐'),
  (10001, 2, '咖啡', 'D002', 'S2', 'A', '', 0, 0.01, 0.01, '下午茶套餐'),
  (10001, 3, '奶茶', 'D003', 'S2', 'A', '', 0, 0.01, 0.01, '下午茶套餐'),
  (10001, 4, '司康', 'K001', 'S2', 'B', '', 0, 0.01, 0.01, '下午茶套餐'),
  (10001, 5, '瑪德蓮', 'K002', 'S2', 'B', '', 0, 0.01, 0.01, '下午茶套餐');

-- A suspended item (KPtype starting with '-') is refused by the picker.
INSERT INTO MENUITEM (TypeNo, ItemNo, ItemName, ItemCode, ItemType, KPtype, Price1) VALUES
  (102, 4, '季節麵包', 'B004', 'NT', '-', 40);

INSERT INTO MENUNOTE (TypeNo, ListNo, ItemNote, Remark) VALUES
  (101, 1, '少糖', ''),
  (101, 2, '不要水果', ''),
  (101, 3, '附蠟燭', ''),
  (101, 4, '加鮮奶油', '30'),
  (102, 1, '切片', ''),
  (102, 2, '加熱', '');

-- One row of quick-note buttons in the menu picker, with its 換菜 and ^上/v下 buttons; the order
-- files' backup folder, beside the program's folder (the start runs in it).
INSERT INTO Param (ParamName, ParamValue) VALUES
  ('MenuNoteRow', '1'),
  ('UseChangeItem', 'Y'),
  ('UseItemUpDn', 'Y'),
  ('DiscountNDItem', 'Y'),
  ('BakPath', '..\BAK');
