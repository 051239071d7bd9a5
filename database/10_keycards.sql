-- The key card log (BeldeLor: DATA_FOLogKeyCard_CLS, _COLL). Columns in the order the record reads them; Parent is
-- the lock status (0 create key, 1 created, 2 check-out key, 3 checked out).
CREATE TABLE DATA_FOLogKeyCard (
  FOServer text, IsValid int, RoomPass text, IsCopyKey int, UserName text, GuestName text, ID serial PRIMARY KEY,
  Parent int, InHouse int, CardNo int, SoPhong text, DateIn timestamp, DateOut timestamp, TGTN timestamp, NguoiDung int,
  CapDo int, GhiChu text);

CREATE FUNCTION DATA_FOLogKeyCard_Insert(INOUT mvarID int, mvarFOServer text, mvarIsValid int, mvarRoomPass text,
  mvarIsCopyKey int, mvarUserName text, mvarGuestName text, mvarParent int, mvarInHouse int, mvarCardNo int, mvarSoPhong text,
  mvarDateIn timestamp, mvarDateOut timestamp, mvarTGTN timestamp, mvarNguoiDung int, mvarCapDo int, mvarGhiChu text)
LANGUAGE sql AS
$$ INSERT INTO DATA_FOLogKeyCard (FOServer, IsValid, RoomPass, IsCopyKey, UserName, GuestName, Parent, InHouse, CardNo,
   SoPhong, DateIn, DateOut, TGTN, NguoiDung, CapDo, GhiChu) VALUES (mvarFOServer, mvarIsValid, mvarRoomPass, mvarIsCopyKey,
   mvarUserName, mvarGuestName, mvarParent, mvarInHouse, mvarCardNo, mvarSoPhong, mvarDateIn, mvarDateOut, mvarTGTN,
   mvarNguoiDung, mvarCapDo, mvarGhiChu) RETURNING ID $$;
CREATE FUNCTION DATA_FOLogKeyCard_Update(mvarID int, mvarFOServer text, mvarIsValid int, mvarRoomPass text,
  mvarIsCopyKey int, mvarUserName text, mvarGuestName text, mvarParent int, mvarInHouse int, mvarCardNo int, mvarSoPhong text,
  mvarDateIn timestamp, mvarDateOut timestamp, mvarTGTN timestamp, mvarNguoiDung int, mvarCapDo int, mvarGhiChu text)
RETURNS void LANGUAGE sql AS
$$ UPDATE DATA_FOLogKeyCard SET FOServer = mvarFOServer, IsValid = mvarIsValid, RoomPass = mvarRoomPass,
   IsCopyKey = mvarIsCopyKey, UserName = mvarUserName, GuestName = mvarGuestName, Parent = mvarParent, InHouse = mvarInHouse,
   CardNo = mvarCardNo, SoPhong = mvarSoPhong, DateIn = mvarDateIn, DateOut = mvarDateOut, TGTN = mvarTGTN,
   NguoiDung = mvarNguoiDung, CapDo = mvarCapDo, GhiChu = mvarGhiChu WHERE ID = mvarID $$;
CREATE FUNCTION DATA_FOLogKeyCard_Update_RoomPass(mvarID int, mvarRoomPass text) RETURNS void LANGUAGE sql AS
$$ UPDATE DATA_FOLogKeyCard SET RoomPass = mvarRoomPass WHERE ID = mvarID $$;
CREATE FUNCTION DATA_FOLogKeyCard_Delete(mvarID int) RETURNS void LANGUAGE sql AS
$$ DELETE FROM DATA_FOLogKeyCard WHERE ID = mvarID $$;
CREATE FUNCTION DATA_FOLogKeyCard_Delete_ByParent(mvarParent int) RETURNS void LANGUAGE sql AS
$$ DELETE FROM DATA_FOLogKeyCard WHERE Parent = mvarParent $$;

CREATE FUNCTION DATA_FOLogKeyCard_Load(mvarID int) RETURNS SETOF DATA_FOLogKeyCard LANGUAGE sql AS
$$ SELECT * FROM DATA_FOLogKeyCard WHERE ID = mvarID $$;
CREATE FUNCTION DATA_FOLogKeyCard_Load_ByCardNo(mvarCardNo int) RETURNS SETOF DATA_FOLogKeyCard LANGUAGE sql AS
$$ SELECT * FROM DATA_FOLogKeyCard WHERE CardNo = mvarCardNo ORDER BY ID DESC LIMIT 1 $$;
CREATE FUNCTION DATA_FOLogKeyCard_Load_All() RETURNS SETOF DATA_FOLogKeyCard LANGUAGE sql AS
$$ SELECT * FROM DATA_FOLogKeyCard ORDER BY ID $$;
-- The key actions of one lock status made in the last mvarMinutesBefore minutes for one FO server ('' for any).
CREATE FUNCTION DATA_FOLogKeyCard_Load_ByParent(mvarParent int, mvarMinutesBefore int, mvarFOServer text)
RETURNS SETOF DATA_FOLogKeyCard LANGUAGE sql AS
$$ SELECT * FROM DATA_FOLogKeyCard WHERE Parent = mvarParent AND TGTN >= localtimestamp - make_interval(mins => mvarMinutesBefore)
   AND (mvarFOServer = '' OR FOServer = mvarFOServer) ORDER BY ID $$;

CREATE FUNCTION DATA_FOLogKeyCard_GetMaxID() RETURNS int LANGUAGE sql AS $$ SELECT max(ID) FROM DATA_FOLogKeyCard $$;
CREATE FUNCTION DATA_FOLogKeyCard_GetMaxCardNo() RETURNS int LANGUAGE sql AS $$ SELECT max(CardNo) FROM DATA_FOLogKeyCard $$;
-- The latest record of a room, and that room's pass.
CREATE FUNCTION DATA_FOLogKeyCard_GetMaxID_SoPhong(mvarSoPhong text) RETURNS int LANGUAGE sql AS
$$ SELECT max(ID) FROM DATA_FOLogKeyCard WHERE SoPhong = mvarSoPhong $$;
CREATE FUNCTION DATA_FOLogKeyCard_GetRoomPass_SoPhong(mvarSoPhong text) RETURNS text LANGUAGE sql AS
$$ SELECT RoomPass FROM DATA_FOLogKeyCard WHERE SoPhong = mvarSoPhong ORDER BY ID DESC LIMIT 1 $$;
