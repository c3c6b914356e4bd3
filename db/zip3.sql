-- Zip3.mdb (served by the Jet stand-in as an SQLite file): ZIP codes with their city and area.
CREATE TABLE ZIP (zip TEXT, city TEXT, area TEXT);
INSERT INTO ZIP (zip, city, area) VALUES
  ('100', '台北市', '中正區'),
  ('103', '台北市', '大同區'),
  ('104', '台北市', '中山區'),
  ('106', '台北市', '大安區'),
  ('220', '新北市', '板橋區'),
  ('231', '新北市', '新店區'),
  ('234', '新北市', '永和區'),
  ('400', '台中市', '中區'),
  ('403', '台中市', '西區'),
  ('407', '台中市', '西屯區'),
  ('800', '高雄市', '新興區'),
  ('802', '高雄市', '苓雅區'),
  ('807', '高雄市', '三民區');
