-- Stand-in for the hospital system's masters: a few doctors, and the menu rights of two sample users
-- of hospital H01 (U01 may open the Remarks tab, U02 may not). Safe to load again.
INSERT INTO doctor_master (do_code, do_name) VALUES
    ('D001', 'Dr. Anita Menon'),
    ('D002', 'Dr. Rahul Nair'),
    ('D003', 'Dr. Suresh Kumar'),
    ('D004', 'Dr. Meera Pillai')
ON CONFLICT DO NOTHING;

INSERT INTO user_menu (mh_code, us_code, module, menu_type, cmenu_uniqueid) VALUES
    ('H01', 'U01', 'NS', 'S', 'INCIDENT'),
    ('H01', 'U01', 'NS', 'S', 'REMARK'),
    ('H01', 'U02', 'NS', 'S', 'INCIDENT')
ON CONFLICT DO NOTHING;
