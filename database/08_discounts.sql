-- Companies and agents (BL05KhachHang1: BLKhachHang1, BLColKhachHang1; FlagType 1 = company, 2 = agent) and their
-- discounts (SyviVex: BLHDiscountComAgent, BLHColDiscountComAgent).
CREATE TABLE DMUC_CHKhachHang (ID serial PRIMARY KEY, Ma text, Ten text, FlagType int);

CREATE FUNCTION DMUC_CHKhachHang_Load(mvarID int) RETURNS SETOF DMUC_CHKhachHang LANGUAGE sql AS
$$ SELECT * FROM DMUC_CHKhachHang WHERE ID = mvarID $$;
-- FlagType 0 asks for every kind.
CREATE FUNCTION DMUC_CHKhachHang_Load_ByFlagType(mvarFlagType int) RETURNS SETOF DMUC_CHKhachHang LANGUAGE sql AS
$$ SELECT * FROM DMUC_CHKhachHang WHERE mvarFlagType = 0 OR FlagType = mvarFlagType ORDER BY Ten $$;

INSERT INTO DMUC_CHKhachHang (Ma, Ten, FlagType) VALUES
  ('VNA', 'Vietnam Airlines', 1), ('FPT', 'FPT Software', 1),
  ('STT', 'Saigontourist', 2), ('VTR', 'Vietravel', 2), ('HNT', 'Hanoi Tourist', 2);

CREATE TABLE DATA_CHDiscountComAgent (
  ID serial PRIMARY KEY, Parent int, ComAgent int, NgayThang timestamp, DiscountFB float8, DiscountRoom float8,
  DiscountMiniBar float8, DiscountLaundry float8, DiscountOtherSerices float8, NguoiDung int, CapDo int, TGTN timestamp,
  FlagType int, Status int, GhiChu text, DayFrom int, DayTo int);

CREATE FUNCTION DATA_CHDiscountComAgent_Insert(INOUT mvarID int, mvarParent int, mvarComAgent int, mvarNgayThang timestamp,
  mvarDiscountFB float8, mvarDiscountRoom float8, mvarDiscountMiniBar float8, mvarDiscountLaundry float8,
  mvarDiscountOtherSerices float8, mvarNguoiDung int, mvarCapDo int, mvarTGTN timestamp, mvarFlagType int, mvarStatus int,
  mvarGhiChu text, mvarDayFrom int, mvarDayTo int) LANGUAGE sql AS
$$ INSERT INTO DATA_CHDiscountComAgent (Parent, ComAgent, NgayThang, DiscountFB, DiscountRoom, DiscountMiniBar,
   DiscountLaundry, DiscountOtherSerices, NguoiDung, CapDo, TGTN, FlagType, Status, GhiChu, DayFrom, DayTo)
   VALUES (mvarParent, mvarComAgent, mvarNgayThang, mvarDiscountFB, mvarDiscountRoom, mvarDiscountMiniBar, mvarDiscountLaundry,
   mvarDiscountOtherSerices, mvarNguoiDung, mvarCapDo, mvarTGTN, mvarFlagType, mvarStatus, mvarGhiChu, mvarDayFrom, mvarDayTo)
   RETURNING ID $$;
CREATE FUNCTION DATA_CHDiscountComAgent_Update(mvarID int, mvarParent int, mvarComAgent int, mvarNgayThang timestamp,
  mvarDiscountFB float8, mvarDiscountRoom float8, mvarDiscountMiniBar float8, mvarDiscountLaundry float8,
  mvarDiscountOtherSerices float8, mvarNguoiDung int, mvarCapDo int, mvarTGTN timestamp, mvarFlagType int, mvarStatus int,
  mvarGhiChu text, mvarDayFrom int, mvarDayTo int) RETURNS void LANGUAGE sql AS
$$ UPDATE DATA_CHDiscountComAgent SET Parent = mvarParent, ComAgent = mvarComAgent, NgayThang = mvarNgayThang,
   DiscountFB = mvarDiscountFB, DiscountRoom = mvarDiscountRoom, DiscountMiniBar = mvarDiscountMiniBar,
   DiscountLaundry = mvarDiscountLaundry, DiscountOtherSerices = mvarDiscountOtherSerices, NguoiDung = mvarNguoiDung,
   CapDo = mvarCapDo, TGTN = mvarTGTN, FlagType = mvarFlagType, Status = mvarStatus, GhiChu = mvarGhiChu,
   DayFrom = mvarDayFrom, DayTo = mvarDayTo WHERE ID = mvarID $$;
CREATE FUNCTION DATA_CHDiscountComAgent_Delete(mvarID int) RETURNS void LANGUAGE sql AS
$$ DELETE FROM DATA_CHDiscountComAgent WHERE ID = mvarID $$;

CREATE FUNCTION DATA_CHDiscountComAgent_Load(mvarID int) RETURNS SETOF DATA_CHDiscountComAgent LANGUAGE sql AS
$$ SELECT * FROM DATA_CHDiscountComAgent WHERE ID = mvarID $$;
CREATE FUNCTION DATA_CHDiscountComAgent_Load_All() RETURNS SETOF DATA_CHDiscountComAgent LANGUAGE sql AS
$$ SELECT * FROM DATA_CHDiscountComAgent ORDER BY ID $$;
CREATE FUNCTION DATA_CHDiscountComAgent_Load_ByParent(mvarParent int) RETURNS SETOF DATA_CHDiscountComAgent LANGUAGE sql AS
$$ SELECT * FROM DATA_CHDiscountComAgent WHERE Parent = mvarParent ORDER BY ID $$;
-- Called with and without a flag type.
CREATE FUNCTION DATA_CHDiscountComAgent_Load_ByNgayThang(mvarNgayDau timestamp, mvarNgayCuoi timestamp,
  mvarFlagType int DEFAULT NULL) RETURNS SETOF DATA_CHDiscountComAgent LANGUAGE sql AS
$$ SELECT * FROM DATA_CHDiscountComAgent WHERE NgayThang BETWEEN mvarNgayDau AND mvarNgayCuoi
   AND (mvarFlagType IS NULL OR FlagType = mvarFlagType) ORDER BY ID $$;
-- The latest discount of a company or agent whose day range holds the stay of mvarDayFrom to mvarDayTo days.
CREATE FUNCTION DATA_CHDiscountComAgent_Load_ByComAgentAndDay(mvarComAgent int, mvarDayFrom int, mvarDayTo int)
RETURNS SETOF DATA_CHDiscountComAgent LANGUAGE sql AS
$$ SELECT * FROM DATA_CHDiscountComAgent WHERE ComAgent = mvarComAgent AND DayFrom <= mvarDayFrom AND mvarDayTo <= DayTo
   ORDER BY NgayThang DESC, ID DESC LIMIT 1 $$;
-- The discounts of a company or agent for a stay of mvarDay days that apply on mvarNgayApDung, the latest first.
CREATE FUNCTION DATA_CHDiscountComAgent_Load_ByComAgentAndDayTrongKhoang_NgayApDung(mvarComAgent int, mvarDay int,
  mvarNgayApDung timestamp) RETURNS SETOF DATA_CHDiscountComAgent LANGUAGE sql AS
$$ SELECT * FROM DATA_CHDiscountComAgent WHERE ComAgent = mvarComAgent AND mvarDay BETWEEN DayFrom AND DayTo
   AND NgayThang <= mvarNgayApDung ORDER BY NgayThang DESC, ID DESC $$;
