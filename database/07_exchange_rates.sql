-- Currencies (BLData60: BLIndex, BLColIndex) and exchange rates (SyviVex: BLTheoDoiTyGia, BLColTheoDoiTyGia,
-- BHMSubFunctions.GetLastesExchangeRate).
CREATE TABLE DMUC_CHDonViTienTe (ID serial PRIMARY KEY, Ma text, Ten text);

CREATE FUNCTION DMUC_CHDonViTienTe_Load(mvarID int) RETURNS SETOF DMUC_CHDonViTienTe LANGUAGE sql AS
$$ SELECT * FROM DMUC_CHDonViTienTe WHERE ID = mvarID $$;
CREATE FUNCTION DMUC_CHDonViTienTe_Load_All() RETURNS SETOF DMUC_CHDonViTienTe LANGUAGE sql AS
$$ SELECT * FROM DMUC_CHDonViTienTe ORDER BY ID $$;

INSERT INTO DMUC_CHDonViTienTe (Ma, Ten) VALUES
  ('VND', 'Đồng Việt Nam'), ('USD', 'Đô la Mỹ'), ('EUR', 'Euro'), ('JPY', 'Yên Nhật');

CREATE TABLE DATA_CHTheoDoiTyGia (ID serial PRIMARY KEY, NgayThang timestamp, Currency1 int, Currency2 int,
  GiaTri float8, NguonGoc text);

CREATE FUNCTION DATA_CHTheoDoiTyGia_Insert(INOUT mvarID int, mvarNgayThang timestamp, mvarCurrency1 int,
  mvarCurrency2 int, mvarGiaTri float8, mvarNguonGoc text) LANGUAGE sql AS
$$ INSERT INTO DATA_CHTheoDoiTyGia (NgayThang, Currency1, Currency2, GiaTri, NguonGoc)
   VALUES (mvarNgayThang, mvarCurrency1, mvarCurrency2, mvarGiaTri, mvarNguonGoc) RETURNING ID $$;
CREATE FUNCTION DATA_CHTheoDoiTyGia_Update(mvarID int, mvarNgayThang timestamp, mvarCurrency1 int,
  mvarCurrency2 int, mvarGiaTri float8, mvarNguonGoc text) RETURNS void LANGUAGE sql AS
$$ UPDATE DATA_CHTheoDoiTyGia SET NgayThang = mvarNgayThang, Currency1 = mvarCurrency1, Currency2 = mvarCurrency2,
   GiaTri = mvarGiaTri, NguonGoc = mvarNguonGoc WHERE ID = mvarID $$;
CREATE FUNCTION DATA_CHTheoDoiTyGia_Delete(mvarID int) RETURNS void LANGUAGE sql AS
$$ DELETE FROM DATA_CHTheoDoiTyGia WHERE ID = mvarID $$;
CREATE FUNCTION DATA_CHTheoDoiTyGia_Load_All() RETURNS SETOF DATA_CHTheoDoiTyGia LANGUAGE sql AS
$$ SELECT * FROM DATA_CHTheoDoiTyGia ORDER BY NgayThang, ID $$;
CREATE FUNCTION DATA_CHTheoDoiTyGia_Load_ByNgayThang(mvarNgayDau timestamp, mvarNgayCuoi timestamp)
RETURNS SETOF DATA_CHTheoDoiTyGia LANGUAGE sql AS
$$ SELECT * FROM DATA_CHTheoDoiTyGia WHERE NgayThang BETWEEN mvarNgayDau AND mvarNgayCuoi ORDER BY NgayThang, ID $$;
-- The latest rate of one pair of currencies.
CREATE FUNCTION DATA_CHTheoDoiTyGia_LoadLastes(mvarCurrency1 int, mvarCurrency2 int) RETURNS TABLE (GiaTri float8)
LANGUAGE sql AS
$$ SELECT GiaTri FROM DATA_CHTheoDoiTyGia WHERE Currency1 = mvarCurrency1 AND Currency2 = mvarCurrency2
   ORDER BY NgayThang DESC, ID DESC LIMIT 1 $$;
