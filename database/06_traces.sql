-- Value trace and shift trace (BSHotelSercurity: BSTheoDoiGiaTri, BS_DATA_TraceShift). The empty date is 1900-01-01.
CREATE TABLE BS_DATA_TheoDoiGiaTri (
  ID serial PRIMARY KEY, NgayThang timestamp, OldValue float8, NewValue float8, FlagType int, Status int,
  NguoiDung int, TGTN timestamp);

CREATE FUNCTION BS_DATA_TheoDoiGiaTri_Insert(INOUT mvarID int, mvarNgayThang timestamp, mvarOldValue float8,
  mvarNewValue float8, mvarFlagType int, mvarStatus int, mvarNguoiDung int, mvarTGTN timestamp) LANGUAGE sql AS
$$ INSERT INTO BS_DATA_TheoDoiGiaTri (NgayThang, OldValue, NewValue, FlagType, Status, NguoiDung, TGTN)
   VALUES (mvarNgayThang, mvarOldValue, mvarNewValue, mvarFlagType, mvarStatus, mvarNguoiDung, mvarTGTN) RETURNING ID $$;
CREATE FUNCTION BS_DATA_TheoDoiGiaTri_Update(mvarID int, mvarNgayThang timestamp, mvarOldValue float8,
  mvarNewValue float8, mvarFlagType int, mvarStatus int, mvarNguoiDung int, mvarTGTN timestamp) RETURNS void LANGUAGE sql AS
$$ UPDATE BS_DATA_TheoDoiGiaTri SET NgayThang = mvarNgayThang, OldValue = mvarOldValue, NewValue = mvarNewValue,
   FlagType = mvarFlagType, Status = mvarStatus, NguoiDung = mvarNguoiDung, TGTN = mvarTGTN WHERE ID = mvarID $$;

CREATE TABLE BS_DATA_TraceShift (
  ID serial PRIMARY KEY, ShiftCode text, NgayThang timestamp, UserName int, UserNameLogin text, OpenTime timestamp,
  CloseTime timestamp, Status int, FlagType int, CloseBy text, GhiChu text);

CREATE FUNCTION BS_DATA_TraceShift_Insert(INOUT mvarID int, mvarShiftCode text, mvarNgayThang timestamp,
  mvarUserName int, mvarUserNameLogin text, mvarOpenTime timestamp, mvarCloseTime timestamp, mvarStatus int,
  mvarFlagType int, mvarCloseBy text, mvarGhiChu text) LANGUAGE sql AS
$$ INSERT INTO BS_DATA_TraceShift (ShiftCode, NgayThang, UserName, UserNameLogin, OpenTime, CloseTime, Status,
   FlagType, CloseBy, GhiChu) VALUES (mvarShiftCode, mvarNgayThang, mvarUserName, mvarUserNameLogin, mvarOpenTime,
   mvarCloseTime, mvarStatus, mvarFlagType, mvarCloseBy, mvarGhiChu) RETURNING ID $$;
CREATE FUNCTION BS_DATA_TraceShift_Update(mvarID int, mvarShiftCode text, mvarNgayThang timestamp,
  mvarUserName int, mvarUserNameLogin text, mvarOpenTime timestamp, mvarCloseTime timestamp, mvarStatus int,
  mvarFlagType int, mvarCloseBy text, mvarGhiChu text) RETURNS void LANGUAGE sql AS
$$ UPDATE BS_DATA_TraceShift SET ShiftCode = mvarShiftCode, NgayThang = mvarNgayThang, UserName = mvarUserName,
   UserNameLogin = mvarUserNameLogin, OpenTime = mvarOpenTime, CloseTime = mvarCloseTime, Status = mvarStatus,
   FlagType = mvarFlagType, CloseBy = mvarCloseBy, GhiChu = mvarGhiChu WHERE ID = mvarID $$;

-- Load, Delete and Load_All of both tables.
DO $do$ DECLARE t text; BEGIN
  FOREACH t IN ARRAY ARRAY['BS_DATA_TheoDoiGiaTri', 'BS_DATA_TraceShift'] LOOP
    EXECUTE format($f$
      CREATE FUNCTION %1$s_Load(mvarID int) RETURNS SETOF %1$s LANGUAGE sql AS $$ SELECT * FROM %1$s WHERE ID = mvarID $$;
      CREATE FUNCTION %1$s_Load_All() RETURNS SETOF %1$s LANGUAGE sql AS $$ SELECT * FROM %1$s ORDER BY ID $$;
      CREATE FUNCTION %1$s_Delete(mvarID int) RETURNS void LANGUAGE sql AS $$ DELETE FROM %1$s WHERE ID = mvarID $$;
    $f$, t);
  END LOOP;
END $do$;
