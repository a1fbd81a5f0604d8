-- Sample rows of the test database (APP_Path\TestDBS\dbMain.sdf, made by the build from
-- dbMain.sql and this file). Login: ADMIN with an empty password.

-- Own office (part 9): its code is local_user.ocode.
INSERT INTO customer VALUES ('1', '한빛유통', '김한빛', '서울시 중구 세종대로 1', '한빛빌딩 1층', '02-123-4567', '101-81-12345', 0, 0, 9, 1, 1, 1, 0, 0);
-- Sales (part 1), purchase (part 0) and both (part 2) customers of that office.
INSERT INTO customer VALUES ('1001', '가나마트', '이가나', '서울시 종로구 종로 10', '1층', '02-200-1001', '201-11-10001', 0, 150000, 1, 0, 1, 1, 0, 0);
INSERT INTO customer VALUES ('1002', '다라슈퍼', '박다라', '경기도 수원시 팔달로 20', '지하 1층', '031-300-1002', '301-22-10002', 0, 82000, 1, 0, 1, 1, 5, 0);
INSERT INTO customer VALUES ('2001', '마바식품', '최마바', '인천시 남동구 논현로 30', '2동', '032-400-2001', '401-33-20001', 500000, 0, 0, 0, 1, 1, 0, 0);
INSERT INTO customer VALUES ('3001', '사아상사', '정사아', '대전시 서구 둔산로 40', '3층', '042-500-3001', '501-44-30001', 120000, 30000, 2, 0, 1, 1, 0, 0);

INSERT INTO pclass VALUES ('0001', '식품', 1);
INSERT INTO pclass VALUES ('00010001', '라면류', 2);
INSERT INTO pclass VALUES ('00010002', '음료류', 2);

INSERT INTO product_m VALUES ('10001', 'A-001', '참깨라면', '120g', '8801000000011', '', '', '', '', '', 600, 800, 700, 40, 1, '0001', 0, 'A1');
INSERT INTO product_m VALUES ('10002', 'A-002', '매운라면', '130g', '8801000000028', '', '', '', '', '', 650, 900, 750, 40, 1, '0001', 0, 'A1');
INSERT INTO product_m VALUES ('10003', 'B-001', '사과주스', '1.5L', '8801000000035', '', '', '', '', '', 1800, 2500, 2000, 12, 1, '0002', 0, 'B2');
INSERT INTO product_m VALUES ('10004', 'B-002', '생수', '2L', '8801000000042', '', '', '', '', '', 400, 700, 500, 6, 0, '0002', 0, 'B2');

INSERT INTO storehouse VALUES (1, '본창고');
INSERT INTO storehouse VALUES (2, '차량창고');

INSERT INTO invn_real VALUES ('10001', 1, 400);
INSERT INTO invn_real VALUES ('10002', 1, 200);
INSERT INTO invn_real VALUES ('10003', 1, 120);
INSERT INTO invn_real VALUES ('10004', 1, 60);
INSERT INTO invn_real VALUES ('10001', 2, 80);
INSERT INTO invn_real VALUES ('10002', 2, 40);
INSERT INTO invn_real VALUES ('10003', 2, 24);
INSERT INTO invn_real VALUES ('10004', 2, 12);

INSERT INTO crcard VALUES (1, '한빛카드', 0, 0);
INSERT INTO bankbook VALUES (1, '한빛은행', '김한빛', '123-456-789012', 0);

INSERT INTO udate VALUES (1, '2025-01-02');
INSERT INTO udate VALUES (2, '008');

INSERT INTO local_user VALUES (1, 1, 'ADMIN', '', '관리자', '010-1234-5678');
