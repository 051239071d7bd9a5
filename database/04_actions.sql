-- The audit trail (BSHotelSercurity: BSTheoDoiHanhDong, BSColTheoDoiHanhDong): who (Parent = user ID)
-- did what (ActionID, SystemActionID) to which row (ObjectID) of which table (TableID, SystemTableID), when.
CREATE TABLE BS_DATA_TheoDoiHoatDong (
  ID serial PRIMARY KEY, Parent int, TableID int, ActionID int, ObjectID int, NgayThang timestamp);

CREATE FUNCTION BS_DATA_TheoDoiHoatDong_Insert(INOUT mvarID int, mvarParent int, mvarTableID int,
  mvarActionID int, mvarObjectID int, mvarNgayThang timestamp) LANGUAGE sql AS
$$ INSERT INTO BS_DATA_TheoDoiHoatDong (Parent, TableID, ActionID, ObjectID, NgayThang)
   VALUES (mvarParent, mvarTableID, mvarActionID, mvarObjectID, mvarNgayThang) RETURNING ID $$;
CREATE FUNCTION BS_DATA_TheoDoiHoatDong_Update(mvarID int, mvarParent int, mvarTableID int,
  mvarActionID int, mvarObjectID int, mvarNgayThang timestamp) RETURNS void LANGUAGE sql AS
$$ UPDATE BS_DATA_TheoDoiHoatDong SET Parent = mvarParent, TableID = mvarTableID, ActionID = mvarActionID,
   ObjectID = mvarObjectID, NgayThang = mvarNgayThang WHERE ID = mvarID $$;
CREATE FUNCTION BS_DATA_TheoDoiHoatDong_Delete(mvarID int) RETURNS void LANGUAGE sql AS
$$ DELETE FROM BS_DATA_TheoDoiHoatDong WHERE ID = mvarID $$;
CREATE FUNCTION BS_DATA_TheoDoiHoatDong_Delete_ByParent(mvarParent int) RETURNS void LANGUAGE sql AS
$$ DELETE FROM BS_DATA_TheoDoiHoatDong WHERE Parent = mvarParent $$;

CREATE FUNCTION BS_DATA_TheoDoiHoatDong_Load(mvarID int) RETURNS SETOF BS_DATA_TheoDoiHoatDong LANGUAGE sql AS
$$ SELECT * FROM BS_DATA_TheoDoiHoatDong WHERE ID = mvarID $$;
CREATE FUNCTION BS_DATA_TheoDoiHoatDong_Load_All() RETURNS SETOF BS_DATA_TheoDoiHoatDong LANGUAGE sql AS
$$ SELECT * FROM BS_DATA_TheoDoiHoatDong ORDER BY ID $$;
CREATE FUNCTION BS_DATA_TheoDoiHoatDong_Load_ByParent(mvarParent int) RETURNS SETOF BS_DATA_TheoDoiHoatDong LANGUAGE sql AS
$$ SELECT * FROM BS_DATA_TheoDoiHoatDong WHERE Parent = mvarParent ORDER BY ID $$;
CREATE FUNCTION BS_DATA_TheoDoiHoatDong_Load_ByObjectID(mvarObjectID int) RETURNS SETOF BS_DATA_TheoDoiHoatDong LANGUAGE sql AS
$$ SELECT * FROM BS_DATA_TheoDoiHoatDong WHERE ObjectID = mvarObjectID ORDER BY ID $$;
CREATE FUNCTION BS_DATA_TheoDoiHoatDong_Load_ByActionID(mvarActionID int) RETURNS SETOF BS_DATA_TheoDoiHoatDong LANGUAGE sql AS
$$ SELECT * FROM BS_DATA_TheoDoiHoatDong WHERE ActionID = mvarActionID ORDER BY ID $$;

-- The date-range lists: NgayThang between the two dates, and the one filter each names.
CREATE FUNCTION BS_DATA_TheoDoiHoatDong_Load_ByNgayThang(mvarNgayDau timestamp, mvarNgayCuoi timestamp)
RETURNS SETOF BS_DATA_TheoDoiHoatDong LANGUAGE sql AS
$$ SELECT * FROM BS_DATA_TheoDoiHoatDong WHERE NgayThang BETWEEN mvarNgayDau AND mvarNgayCuoi ORDER BY ID $$;
CREATE FUNCTION BS_DATA_TheoDoiHoatDong_Load_ByNgayThangActionID(mvarNgayDau timestamp, mvarNgayCuoi timestamp,
  mvarActionID int) RETURNS SETOF BS_DATA_TheoDoiHoatDong LANGUAGE sql AS
$$ SELECT * FROM BS_DATA_TheoDoiHoatDong_Load_ByNgayThang(mvarNgayDau, mvarNgayCuoi) WHERE ActionID = mvarActionID $$;
CREATE FUNCTION BS_DATA_TheoDoiHoatDong_Load_ByNgayThangObjectID(mvarNgayDau timestamp, mvarNgayCuoi timestamp,
  mvarObjectID int) RETURNS SETOF BS_DATA_TheoDoiHoatDong LANGUAGE sql AS
$$ SELECT * FROM BS_DATA_TheoDoiHoatDong_Load_ByNgayThang(mvarNgayDau, mvarNgayCuoi) WHERE ObjectID = mvarObjectID $$;
CREATE FUNCTION BS_DATA_TheoDoiHoatDong_Load_ByNgayThangVaUser(mvarNgayDau timestamp, mvarNgayCuoi timestamp,
  mvarUserID int) RETURNS SETOF BS_DATA_TheoDoiHoatDong LANGUAGE sql AS
$$ SELECT * FROM BS_DATA_TheoDoiHoatDong_Load_ByNgayThang(mvarNgayDau, mvarNgayCuoi) WHERE Parent = mvarUserID $$;
