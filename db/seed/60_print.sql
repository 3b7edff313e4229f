-- 60_print seed: numbering of tracking numbers (追跡番号) given by the print screen (P01P01V02.Frm420107P01P01V02.UpdateTsuisekiNo)
-- to labels printed without one, for the seed member and PC.
INSERT INTO T070Numbering (com_member_id, com_pc_id, kanri_cd, kanri_no) VALUES ('001     ', '001 ', '060', 0);
