-- Rows every install starts with: roles, permission items (named as IsCategoryAllowed asks),
-- payment types, request types and the single Settings row of a fresh install.
INSERT INTO "Items" ("ItemID", "Name", "Topic", "Active", "RollID") VALUES
 (1, 'AllMuseum', 'همه موزه‌ها', 1, 1),
 (2, 'AllTicketboot', 'همه باجه‌ها', 1, NULL),
 (3, 'CustomerCategoryManager', 'مدیریت گروه مشتریان', 1, NULL),
 (4, 'DeleteTicket', 'ابطال بلیط', 1, NULL),
 (5, 'KioskManager', 'مدیریت کیوسک‌ها', 1, NULL),
 (6, 'MonthyReport', 'گزارش ماهانه', 1, NULL),
 (7, 'MuseumManager', 'مدیریت موزه‌ها', 1, NULL),
 (8, 'NormalIssuingTicket', 'صدور بلیط', 1, NULL),
 (9, 'RePrint', 'چاپ مجدد', 1, NULL),
 (10, 'RefundTicket', 'استرداد بلیط', 1, NULL),
 (11, 'RequestDeleteTicket', 'درخواست ابطال بلیط', 1, NULL),
 (12, 'RollManager', 'مدیریت سمت‌ها', 1, NULL),
 (13, 'SetPlace', 'تعیین محل', 1, NULL),
 (14, 'Setting', 'تنظیمات', 1, NULL),
 (15, 'TicketBoothManager', 'مدیریت باجه‌ها', 1, NULL),
 (16, 'TicketType', 'نوع بلیط', 1, NULL),
 (17, 'UserManager', 'مدیریت کاربران', 1, NULL),
 (18, 'ViewCash', 'مشاهده صندوق', 1, NULL);

INSERT INTO "Rolls" ("RollID", "Topic", "Active", "ItemIDs") VALUES
 (1, 'کنترل ورودی', 1, ',13,'),
 (2, 'باجه فروش', 1, ',8,9,10,11,13,16,18,'),
 (3, 'مدیر', 1, ',1,2,3,4,5,6,7,8,9,10,11,12,13,14,15,16,17,18,'),
 (4, 'گزارش‌گیر', 1, ',6,18,'),
 (5, 'باجه فروش ویژه', 1, ',8,9,10,11,13,16,18,'),
 (6, 'مدیر سیستم', 1, ',1,2,3,4,5,6,7,8,9,10,11,12,13,14,15,16,17,18,');

INSERT INTO "PayBillTypes" ("PayBillTypeID", "Topic") VALUES
 (0, 'پرداخت نشده'), (1, 'نقدی'), (2, 'کارتخوان'), (3, 'اینترنتی');

INSERT INTO "RequestTypes" ("RequestTypeID", "Topic") VALUES
 (1, 'ابطال'), (2, 'استرداد');

-- A fresh install: no images, texts, ID1/ID2 or StartVal yet.
INSERT INTO "Settings" ("AddedTime", "Settings") VALUES (0, '\x010000059f0000'::bytea);
