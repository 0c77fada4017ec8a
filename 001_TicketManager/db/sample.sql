-- Sample rows for a start and the tests: one museum, one ticket booth, one customer category and
-- one user per role kind: gate 1111, booth 2222, manager 3333 (PassWord = MD5 of the UTF-16LE
-- text, as GetUserByPassword checks).
INSERT INTO "Museums" ("MuseumID", "Topic", "Topic_En", "Price", "Price_Foreign", "Active", "ActiveKiosk", "Selectable", "Primary", "LastUpdate", "LayOutIndex", "Interval_Time")
 VALUES (1, 'موزه ملی', 'National Museum', 500000, 2000000, 1, 1, 1, 0, '140001010000', 1, 0);
SELECT setval(pg_get_serial_sequence('"Museums"', 'MuseumID'), 1);

INSERT INTO "Ticketbooths" ("TicketboothID", "Topic", "Place", "Active", "MuseumIDs", "CustomerCategoryIDs")
 VALUES (1, 'باجه ۱', 'ورودی اصلی', 1, '\x01'::bytea, '\x01'::bytea);
SELECT setval(pg_get_serial_sequence('"Ticketbooths"', 'TicketboothID'), 1);

INSERT INTO "CustomerCategories" ("CustomerCategoryID", "Topic", "Description", "Active", "Foreign")
 VALUES (1, 'دانشجو', 'دانشجویان', 1, 0);
SELECT setval(pg_get_serial_sequence('"CustomerCategories"', 'CustomerCategoryID'), 1);

INSERT INTO "Users" ("UserID", "FullName", "PassWord", "RollID", "PlaceAccessIDs") VALUES
 (1, 'کنترل‌چی', decode(md5(decode(regexp_replace(encode('1111', 'hex'), '(..)', '\100', 'g'), 'hex')), 'hex'), 1, '\x01'::bytea),
 (2, 'فروشنده', decode(md5(decode(regexp_replace(encode('2222', 'hex'), '(..)', '\100', 'g'), 'hex')), 'hex'), 2, '\x01'::bytea),
 (3, 'مدیر', decode(md5(decode(regexp_replace(encode('3333', 'hex'), '(..)', '\100', 'g'), 'hex')), 'hex'), 3, NULL);
SELECT setval(pg_get_serial_sequence('"Users"', 'UserID'), 3);

-- The names the screens and receipts use (owner, section, web site / e-mail; tab-separated, as
-- DatabaseHelper reads them).
UPDATE "Settings" SET "HeritageName" = 'میراث فرهنگی' || chr(9) || 'موزه' || chr(9) || 'www.museum.example',
 "HeritageName_En" = 'Cultural Heritage' || chr(9) || 'Museum' || chr(9) || 'info@museum.example';
