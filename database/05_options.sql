-- Hotel options (SyviVex: BLHotelOptions): code, name, value and note of each option.
CREATE TABLE DMUC_CHTuyChon (ID serial PRIMARY KEY, Parent int, Ma text UNIQUE, Ten text, GiaTri text, GhiChu text);

CREATE FUNCTION DMUC_CHTuyChon_Load(mvarID int) RETURNS SETOF DMUC_CHTuyChon LANGUAGE sql AS
$$ SELECT * FROM DMUC_CHTuyChon WHERE ID = mvarID $$;
CREATE FUNCTION DMUC_CHTuyChon_Load_ByMa(mvarMa text) RETURNS SETOF DMUC_CHTuyChon LANGUAGE sql AS
$$ SELECT * FROM DMUC_CHTuyChon WHERE Ma = mvarMa $$;
CREATE FUNCTION DMUC_CHTuyChon_Insert(INOUT mvarID int, mvarParent int, mvarMa text, mvarTen text, mvarGiaTri text,
  mvarGhiChu text) LANGUAGE sql AS
$$ INSERT INTO DMUC_CHTuyChon (Parent, Ma, Ten, GiaTri, GhiChu) VALUES (mvarParent, mvarMa, mvarTen, mvarGiaTri, mvarGhiChu)
   RETURNING ID $$;
CREATE FUNCTION DMUC_CHTuyChon_Update(mvarID int, mvarParent int, mvarMa text, mvarTen text, mvarGiaTri text,
  mvarGhiChu text) RETURNS void LANGUAGE sql AS
$$ UPDATE DMUC_CHTuyChon SET Parent = mvarParent, Ma = mvarMa, Ten = mvarTen, GiaTri = mvarGiaTri, GhiChu = mvarGhiChu
   WHERE ID = mvarID $$;
CREATE FUNCTION DMUC_CHTuyChon_Delete(mvarID int) RETURNS void LANGUAGE sql AS
$$ DELETE FROM DMUC_CHTuyChon WHERE ID = mvarID $$;
CREATE FUNCTION DMUC_CHTuyChon_Delete_ByParent(mvarParent int) RETURNS void LANGUAGE sql AS
$$ DELETE FROM DMUC_CHTuyChon WHERE Parent = mvarParent $$;

-- The options the hotel starts with.
INSERT INTO DMUC_CHTuyChon (Parent, Ma, Ten, GiaTri, GhiChu) VALUES
  (0, 'TEN_KS', 'Tên khách sạn', 'Khách sạn', ''),
  (0, 'DIA_CHI', 'Địa chỉ', '', ''),
  (0, 'TIEN_TE', 'Đơn vị tiền tệ chính', 'VND', ''),
  (0, 'GIO_TRA_PHONG', 'Giờ trả phòng', '12:00', '');
