-- The section mapping database (mappings.db3 beside the add-in is made from this when missing):
-- GSA section descriptions to Revit family (file) and type, for columns, framing and 2D properties.
CREATE TABLE GsRvt_Columns (GSA_Section_Description TEXT, Revit_Family_Type TEXT, Revit_Family TEXT);
CREATE TABLE GsRvt_Framing (GSA_Section_Description TEXT, Revit_Family_Type TEXT, Revit_Family TEXT);
CREATE TABLE GsRvt_2D (GSA_Section_Name TEXT, Revit_Family TEXT, Revit_Family_Type TEXT);
INSERT INTO GsRvt_Columns VALUES ('CAT UC UC203x203x46', 'UC203x203x46', 'UC-Universal Columns');
INSERT INTO GsRvt_Columns VALUES ('CAT UC UC254x254x73', 'UC254x254x73', 'UC-Universal Columns');
INSERT INTO GsRvt_Framing VALUES ('CAT UB UB305x165x40', 'UB305x165x40', 'UB-Universal Beams');
INSERT INTO GsRvt_Framing VALUES ('CAT UB UB406x178x54', 'UB406x178x54', 'UB-Universal Beams');
