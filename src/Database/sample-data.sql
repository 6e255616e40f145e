-- Sample rows for trying every job of the patient menu page (loaded by ./start.sh).
INSERT INTO patient VALUES
 ('P0001', 'MARY JOSEPH', 'F', 'VI', 'O+', 34, 2, 5, '9847000001', 'STAR HEALTH', '12 RIVER ROAD', 'KOCHI', 'ERNAKULAM', 'KERALA', '682001', 'Allergic to latex gloves', 'TEACHER', 'P0001.jpg'),
 ('P0002', 'JOHN MATHEW', 'M', 'VV', 'B-', 61, 0, 0, '9847000002', NULL, '4 HILL STREET', 'KOTTAYAM', NULL, NULL, '686001', NULL, NULL, NULL);

INSERT INTO scheme VALUES ('GS01', 'Government Health Scheme');

INSERT INTO ip_admission VALUES
 ('IP1001', 'P0001', 'N', 'GS01', NULL, ''),
 ('IP1002', 'P0002', NULL, NULL, 7, 'PREOP');

INSERT INTO patient_drug_allergy (pt_no, genericname, medicineitem) VALUES
 ('P0001', 'PENICILLIN', 'AMOXYCILLIN 500MG'),
 ('P0001', 'ASPIRIN', NULL);
INSERT INTO patient_other_allergy (pt_no, algytype, otherallergy) VALUES
 ('P0001', 'FOOD', 'PEANUTS');

INSERT INTO menu_group VALUES (1, 'Nursing Care', 1), (2, 'Orders', 2);

INSERT INTO menu VALUES
 (101, 'Vital Signs', '../NS/VitalSigns.aspx', 1, 'VITALS', 'NS', 'E', 'PM', 1),
 (102, 'Nursing Notes', '../NS/NursingNotes.aspx?Mode=E', 1, 'NOTES', 'NS', 'E', 'PM', 2),
 (103, 'Delivery Record', '../NS/Delivery.aspx', 1, 'DELIVERY', 'NS', 'E', 'PM', 3),
 (104, 'Lab Portal', '../Lab/Results.aspx?exturl=Y&pt=@pt_no&ip=@ipno&user=@usercode&mod=@Cmodule', 2, 'LABPORTAL', 'NS', 'E', 'PM', 1),
 (105, 'Drug Orders', '../NS/DrugOrders.aspx', 2, 'DRUGORDER', 'NS', 'E', 'PM', 2),
 (106, 'Pharmacy Return', '../NS/PharmacyReturn.aspx', 2, 'PHRETURN', 'NS', 'E', 'PM', 3),
 (201, 'Discharge Summary', '../NS/DischargeSummary.aspx', 1, 'DISSUMMARY', 'NS', 'E', 'DM', 1),
 (202, 'Final Bill Clearance', '../NS/BillClearance.aspx', 2, 'BILLCLEAR', 'NS', 'E', 'DM', 1),
 (301, 'Show Donor Marking', '', 1, 'SHOW_DONORMARK', 'NS', 'S', '', 1);

-- NURSE1 has every menu but Pharmacy Return.
INSERT INTO user_menu_rights (ho_code, user_code, menuid)
 SELECT 'H01', 'NURSE1', menuid FROM menu WHERE menuid <> 106;

INSERT INTO hospital_settings VALUES (24, '../Img');

INSERT INTO outlet VALUES ('W1', 'General Ward', 0), ('ICU', 'Intensive Care', 3);
