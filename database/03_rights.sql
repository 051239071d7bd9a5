-- Rights (BLData60 code/name list on BS_DMUC_Quyen), the rights of users and groups, and access
-- times (PRINOVO: BSColPhanQuyenNguoiDung, BSColThoiGianTruyNhap).
CREATE TABLE BS_DMUC_Quyen (ID serial PRIMARY KEY, Ma text, Ten text, GhiChu text, Parent int);

CREATE FUNCTION BS_DMUC_Quyen_Load_All() RETURNS SETOF BS_DMUC_Quyen LANGUAGE sql AS
$$ SELECT * FROM BS_DMUC_Quyen ORDER BY ID $$;
CREATE FUNCTION BS_DMUC_Quyen_Insert(INOUT mvarID int, mvarMa text, mvarTen text, mvarGhiChu text, mvarParent int) LANGUAGE sql AS
$$ INSERT INTO BS_DMUC_Quyen (Ma, Ten, GhiChu, Parent) VALUES (mvarMa, mvarTen, mvarGhiChu, mvarParent) RETURNING ID $$;
CREATE FUNCTION BS_DMUC_Quyen_Update(mvarID int, mvarMa text, mvarTen text, mvarGhiChu text, mvarParent int) RETURNS void LANGUAGE sql AS
$$ UPDATE BS_DMUC_Quyen SET Ma = mvarMa, Ten = mvarTen, GhiChu = mvarGhiChu, Parent = mvarParent WHERE ID = mvarID $$;
CREATE FUNCTION BS_DMUC_Quyen_Delete(mvarID int) RETURNS void LANGUAGE sql AS
$$ DELETE FROM BS_DMUC_Quyen WHERE ID = mvarID $$;

-- The rights of a user (Parent = user ID) and of a group (Parent = group ID).
CREATE TABLE BS_DMUC_QuyenNguoiDung (ID serial PRIMARY KEY, Parent int, Quyen int);
CREATE TABLE BS_DMUC_QuyenNhom (ID serial PRIMARY KEY, Parent int, Quyen int);

DO $do$ DECLARE t text; BEGIN
  FOREACH t IN ARRAY ARRAY['BS_DMUC_QuyenNguoiDung', 'BS_DMUC_QuyenNhom'] LOOP
    EXECUTE format($f$
      CREATE FUNCTION %1$s_Load_ByParent(mvarParent int)
      RETURNS TABLE (ID int, Parent int, Quyen int, Ma text, Ten text) LANGUAGE sql AS
      $$ SELECT r.ID, r.Parent, r.Quyen, q.Ma, q.Ten FROM %1$s r
         JOIN BS_DMUC_Quyen q ON q.ID = r.Quyen WHERE r.Parent = mvarParent ORDER BY r.ID $$;
      CREATE FUNCTION %1$s_Insert(INOUT mvarID int, mvarParent int, mvarQuyen int) LANGUAGE sql AS
      $$ INSERT INTO %1$s (Parent, Quyen) VALUES (mvarParent, mvarQuyen) RETURNING ID $$;
      CREATE FUNCTION %1$s_Update(mvarID int, mvarParent int, mvarQuyen int) RETURNS void LANGUAGE sql AS
      $$ UPDATE %1$s SET Parent = mvarParent, Quyen = mvarQuyen WHERE ID = mvarID $$;
      CREATE FUNCTION %1$s_Delete_ByParent(mvarParent int) RETURNS void LANGUAGE sql AS
      $$ DELETE FROM %1$s WHERE Parent = mvarParent $$;
    $f$, t);
  END LOOP;
END $do$;

-- The rights the program starts with, all given to the administrator and the Administrators group.
INSERT INTO BS_DMUC_Quyen (Ma, Ten, GhiChu, Parent) VALUES
  ('QTHT', 'Quản trị hệ thống', '', 0), ('PQ', 'Phân quyền', '', 0);
INSERT INTO BS_DMUC_QuyenNguoiDung (Parent, Quyen) SELECT 1, ID FROM BS_DMUC_Quyen;
INSERT INTO BS_DMUC_QuyenNhom (Parent, Quyen) SELECT 1, ID FROM BS_DMUC_Quyen;

-- Access times: a user's log-in and log-out.
CREATE TABLE BS_DATA_ThoiGianTruyNhap (ID serial PRIMARY KEY, UserID int, LogIn timestamp, LogOut timestamp);

CREATE FUNCTION BS_DATA_ThoiGianTruyNhap_Load_ByLogIn(mvarNgayDau timestamp, mvarNgayCuoi timestamp)
RETURNS SETOF BS_DATA_ThoiGianTruyNhap LANGUAGE sql AS
$$ SELECT * FROM BS_DATA_ThoiGianTruyNhap WHERE LogIn BETWEEN mvarNgayDau AND mvarNgayCuoi ORDER BY LogIn $$;
CREATE FUNCTION BS_DATA_ThoiGianTruyNhap_Insert(INOUT mvarID int, mvarUserName int, mvarLogIn timestamp,
  mvarLogOut timestamp) LANGUAGE sql AS
$$ INSERT INTO BS_DATA_ThoiGianTruyNhap (UserID, LogIn, LogOut) VALUES (mvarUserName, mvarLogIn, mvarLogOut) RETURNING ID $$;
CREATE FUNCTION BS_DATA_ThoiGianTruyNhap_Update(mvarID int, mvarUserName int, mvarLogIn timestamp,
  mvarLogOut timestamp) RETURNS void LANGUAGE sql AS
$$ UPDATE BS_DATA_ThoiGianTruyNhap SET UserID = mvarUserName, LogIn = mvarLogIn, LogOut = mvarLogOut WHERE ID = mvarID $$;
