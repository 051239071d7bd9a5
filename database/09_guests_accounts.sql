-- Guests (BFOGuest05: BFOGuest, BFOColGuest), guest discounts (SyviVex: BLHDiscountGuest) and deduction accounts
-- (BLData60.BLHTableAccountant: BLHAccTaiKhoanGiamTru).
CREATE TABLE DATA_FOGuest (ID serial PRIMARY KEY, HoTen text);
CREATE FUNCTION DATA_FOGuest_Load_All() RETURNS SETOF DATA_FOGuest LANGUAGE sql AS
$$ SELECT * FROM DATA_FOGuest ORDER BY HoTen $$;
INSERT INTO DATA_FOGuest (HoTen) VALUES ('Nguyễn Văn An'), ('Trần Thị Bình'), ('John Smith'), ('Tanaka Hiroshi');

CREATE TABLE DATA_CHDiscountGuest (
  ID serial PRIMARY KEY, Guest int, NguoiDung int, NgayThang timestamp, DiscountFB float8, DiscountRoom float8,
  DiscountMiniBar float8, DiscountLaundry float8, DiscountOtherSerices float8, CapDo int, TGTN timestamp, FlagType int,
  Status int, GhiChu text);
CREATE FUNCTION DATA_CHDiscountGuest_Insert(INOUT mvarID int, mvarGuest int, mvarNguoiDung int, mvarNgayThang timestamp,
  mvarDiscountFB float8, mvarDiscountRoom float8, mvarDiscountMiniBar float8, mvarDiscountLaundry float8,
  mvarDiscountOtherSerices float8, mvarCapDo int, mvarTGTN timestamp, mvarFlagType int, mvarStatus int, mvarGhiChu text)
LANGUAGE sql AS
$$ INSERT INTO DATA_CHDiscountGuest (Guest, NguoiDung, NgayThang, DiscountFB, DiscountRoom, DiscountMiniBar, DiscountLaundry,
   DiscountOtherSerices, CapDo, TGTN, FlagType, Status, GhiChu) VALUES (mvarGuest, mvarNguoiDung, mvarNgayThang, mvarDiscountFB,
   mvarDiscountRoom, mvarDiscountMiniBar, mvarDiscountLaundry, mvarDiscountOtherSerices, mvarCapDo, mvarTGTN, mvarFlagType,
   mvarStatus, mvarGhiChu) RETURNING ID $$;
CREATE FUNCTION DATA_CHDiscountGuest_Update(mvarID int, mvarGuest int, mvarNguoiDung int, mvarNgayThang timestamp,
  mvarDiscountFB float8, mvarDiscountRoom float8, mvarDiscountMiniBar float8, mvarDiscountLaundry float8,
  mvarDiscountOtherSerices float8, mvarCapDo int, mvarTGTN timestamp, mvarFlagType int, mvarStatus int, mvarGhiChu text)
RETURNS void LANGUAGE sql AS
$$ UPDATE DATA_CHDiscountGuest SET Guest = mvarGuest, NguoiDung = mvarNguoiDung, NgayThang = mvarNgayThang,
   DiscountFB = mvarDiscountFB, DiscountRoom = mvarDiscountRoom, DiscountMiniBar = mvarDiscountMiniBar,
   DiscountLaundry = mvarDiscountLaundry, DiscountOtherSerices = mvarDiscountOtherSerices, CapDo = mvarCapDo, TGTN = mvarTGTN,
   FlagType = mvarFlagType, Status = mvarStatus, GhiChu = mvarGhiChu WHERE ID = mvarID $$;

CREATE TABLE DMUC_TaiKhoanGiamTru (
  ID serial PRIMARY KEY, Ma text, Ten text, GhiChu text, ParentOwners text, FlagType int, Status int, CapDo int,
  TGTN timestamp, NguoiDung int);
CREATE FUNCTION DMUC_TaiKhoanGiamTru_Insert(INOUT mvarID int, mvarMa text, mvarTen text, mvarGhiChu text,
  mvarParentOwners text, mvarFlagType int, mvarStatus int, mvarCapDo int, mvarTGTN timestamp, mvarNguoiDung int) LANGUAGE sql AS
$$ INSERT INTO DMUC_TaiKhoanGiamTru (Ma, Ten, GhiChu, ParentOwners, FlagType, Status, CapDo, TGTN, NguoiDung)
   VALUES (mvarMa, mvarTen, mvarGhiChu, mvarParentOwners, mvarFlagType, mvarStatus, mvarCapDo, mvarTGTN, mvarNguoiDung)
   RETURNING ID $$;
CREATE FUNCTION DMUC_TaiKhoanGiamTru_Update(mvarID int, mvarMa text, mvarTen text, mvarGhiChu text,
  mvarParentOwners text, mvarFlagType int, mvarStatus int, mvarCapDo int, mvarTGTN timestamp, mvarNguoiDung int)
RETURNS void LANGUAGE sql AS
$$ UPDATE DMUC_TaiKhoanGiamTru SET Ma = mvarMa, Ten = mvarTen, GhiChu = mvarGhiChu, ParentOwners = mvarParentOwners,
   FlagType = mvarFlagType, Status = mvarStatus, CapDo = mvarCapDo, TGTN = mvarTGTN, NguoiDung = mvarNguoiDung WHERE ID = mvarID $$;

CREATE FUNCTION DATA_CHDiscountGuest_Load(mvarID int) RETURNS SETOF DATA_CHDiscountGuest LANGUAGE sql AS
$$ SELECT * FROM DATA_CHDiscountGuest WHERE ID = mvarID $$;
CREATE FUNCTION DMUC_TaiKhoanGiamTru_Load(mvarID int) RETURNS SETOF DMUC_TaiKhoanGiamTru LANGUAGE sql AS
$$ SELECT * FROM DMUC_TaiKhoanGiamTru WHERE ID = mvarID $$;
