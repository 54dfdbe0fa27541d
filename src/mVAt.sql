-- mVAt.sql
-- Schema and invented sample rows from which the program's Jet stand-in builds
-- mVAt.mdb (as a SQLite database). None of the text below is real legal text.
--
-- Conventions (see the queries in src/*.vb):
--  * ID is the row id. PID groups an entry with its amendments; GID is 0 for the
--    original row and 1, 2, ... for amendments (the lists show, per PID, the row with
--    the highest GID, or the highest ID when all GIDs are 0). ParentID points an
--    amendment or an "individual" row at the row it belongs to.
--  * Text columns compare ignoring case, as Jet's do (COLLATE NOCASE).
--  * Dates are DATETIME columns holding 'yyyy-MM-dd' text; booleans are BOOLEAN 0/1.
--  * Text columns default to '' because the pages call Trim()/Len() on them.
--  * PID values are unique per table (also across ScheduleType and FormType),
--    because the max(gid) sub-queries group by PID only.

-- ---------------------------------------------------------------- Schedule
CREATE TABLE Schedule (
  ID                INTEGER PRIMARY KEY,
  ScheduleType      TEXT COLLATE NOCASE DEFAULT '',      -- 'A'..'E'
  ScheduleID        TEXT COLLATE NOCASE DEFAULT '',      -- entry number shown, e.g. 'A-1'
  Heading           TEXT COLLATE NOCASE DEFAULT '',
  Description       TEXT COLLATE NOCASE DEFAULT '',
  Conditions        TEXT COLLATE NOCASE DEFAULT '',
  Notification      TEXT COLLATE NOCASE DEFAULT '',
  RateofSalesTax    TEXT COLLATE NOCASE DEFAULT '',      -- searched with LIKE
  RateOFPurchaseTax TEXT COLLATE NOCASE DEFAULT '',
  DateFrom          DATETIME,
  DateTo            DATETIME,             -- read only when TillDate is false
  TillDate          BOOLEAN DEFAULT 0,
  Comments          TEXT COLLATE NOCASE DEFAULT '',
  Popup             TEXT COLLATE NOCASE DEFAULT '',
  Individual        BOOLEAN DEFAULT 0,
  ParentID          INTEGER DEFAULT 0,
  PID               INTEGER DEFAULT 0,
  GID               INTEGER DEFAULT 0,
  Keywords          TEXT COLLATE NOCASE DEFAULT ''
);

INSERT INTO Schedule (ID,ScheduleType,ScheduleID,Heading,Description,Conditions,Notification,RateofSalesTax,RateOFPurchaseTax,DateFrom,DateTo,TillDate,Comments,Popup,Individual,ParentID,PID,GID,Keywords) VALUES
 (1,'A','A-1','Agricultural implements worked by hand','<p>Agricultural implements worked by hand or by animal.</p>','','','0','0','2005-04-01','2006-03-31',0,'Original entry.','',0,0,1,0,'tax free agricultural implements'),
 (2,'A','A-1','Agricultural implements worked by hand or animal','<p>Agricultural implements worked by hand or by animal, and their parts.</p>','<p>Parts are covered only when sold with the implement.</p>','Notification 1','0','0','2006-04-01',NULL,1,'Entry as amended from 1-4-2006.','Amended entry',0,1,1,1,'tax free agricultural implements parts amended'),
 (3,'A','A-2','Books and periodicals','<p>Printed books and periodicals.</p>','','','0','0','2005-04-01',NULL,1,'','',0,0,2,0,'tax free books periodicals'),
 (4,'A','A-3','Bicycles and their parts','<p>Bicycles, tricycles and their parts.</p>','','','0','0','2005-04-01',NULL,1,'A sample entry for the keyword search.','',0,0,3,0,'tax free bicycle tricycle parts'),
 (5,'A','A-2(a)','Braille books','<p>Books printed in Braille (individual part of entry A-2).</p>','','','0','0','2005-04-01',NULL,1,'','',1,3,2,0,'tax free braille books'),
 (6,'B','B-1','Gold and silver ornaments','<p>Ornaments of gold or silver.</p>','','','1','1','2005-04-01',NULL,1,'','',0,0,4,0,'tax gold silver ornaments'),
 (7,'B','B-2','Precious stones','<p>Precious and semi-precious stones.</p>','','','1','1','2005-04-01',NULL,1,'','',0,0,5,0,'tax precious stones'),
 (8,'C','C-1','Cotton fabrics','<p>Cotton fabrics of all kinds.</p>','<p>Sold in the State only.</p>','Notification 2','4','4','2005-04-01',NULL,1,'','',0,0,6,0,'tax cotton fabrics'),
 (9,'C','C-2','Tractors','<p>Tractors and tractor trailers.</p>','','','4','4','2005-04-01','2006-03-31',0,'','',0,0,7,0,'tax tractors'),
 (10,'D','D-1','Liquor','<p>Country liquor and foreign liquor.</p>','','','20','20','2005-04-01',NULL,1,'','',0,0,8,0,'tax liquor'),
 (11,'D','D-2','Aviation fuel','<p>Aviation turbine fuel.</p>','','','25','25','2005-04-01',NULL,1,'','',0,0,9,0,'tax aviation fuel'),
 (12,'E','E-1','Goods not covered by other schedules','<p>All goods not covered by Schedules A to D.</p>','','','12.5','12.5','2005-04-01',NULL,1,'','',0,0,10,0,'tax residual goods'),
 (13,'E','E-2','Goods sold in sealed packs','<p>Other goods sold in sealed packs.</p>','','','12.5','12.5','2006-04-01',NULL,1,'','',0,0,11,0,'tax packed goods'),
 (14,'B','B-2','Precious and semi-precious stones','<p>Precious and semi-precious stones, cut or uncut.</p>','','','1.1','1.1','2006-04-01',NULL,1,'Entry as amended from 1-4-2006.','',0,7,5,1,''),
 (15,'C','C-2','Tractors and trailers','<p>Tractors, trailers and their parts.</p>','','','5','5','2006-04-01',NULL,1,'Entry as amended from 1-4-2006.','',0,9,7,1,''),
 (16,'D','D-2','Aviation turbine fuel','<p>Aviation turbine fuel sold to airlines.</p>','','','30','30','2006-04-01',NULL,1,'Entry as amended from 1-4-2006.','',0,11,9,1,''),
 (17,'E','E-2','Goods sold in sealed containers','<p>Other goods sold in sealed packs or containers.</p>','','','12.5','12.5','2007-04-01',NULL,1,'Entry as amended from 1-4-2007.','',0,13,11,1,'');

-- ---------------------------------------------------------------- Acts
CREATE TABLE Acts (
  ID            INTEGER PRIMARY KEY,
  Chapter       TEXT COLLATE NOCASE DEFAULT '',
  Heading       TEXT COLLATE NOCASE DEFAULT '',          -- chapter heading
  ActID         TEXT COLLATE NOCASE DEFAULT '',          -- section number
  SubSection    TEXT COLLATE NOCASE DEFAULT '',
  SubHeading    TEXT COLLATE NOCASE DEFAULT '',          -- section heading
  Description   TEXT COLLATE NOCASE DEFAULT '',
  Rules         TEXT COLLATE NOCASE DEFAULT '',
  Acts          TEXT COLLATE NOCASE DEFAULT '',
  Circulars     TEXT COLLATE NOCASE DEFAULT '',
  Schedules     TEXT COLLATE NOCASE DEFAULT '',
  Notifications TEXT COLLATE NOCASE DEFAULT '',
  Comments      TEXT COLLATE NOCASE DEFAULT '',
  Popup         TEXT COLLATE NOCASE DEFAULT '',
  Individual    BOOLEAN DEFAULT 0,
  ParentID      INTEGER DEFAULT 0,
  PID           INTEGER DEFAULT 0,
  GID           INTEGER DEFAULT 0,
  Keywords      TEXT COLLATE NOCASE DEFAULT ''
);

INSERT INTO Acts (ID,Chapter,Heading,ActID,SubSection,SubHeading,Description,Rules,Acts,Circulars,Schedules,Notifications,Comments,Popup,Individual,ParentID,PID,GID,Keywords) VALUES
 (1,'I','Preliminary','1','','Short title, extent and commencement','<p>This Act may be called the Sample Value Added Tax Act.</p>','','','','','','','',0,0,1,0,'tax act short title'),
 (2,'I','Preliminary','2','','Definitions','<p>In this Act a dealer means any person who buys or sells goods.</p>','Rule 2','Section 3','Circular 1T of 2006','Schedule A','Notification 1','Original text of the section.','',0,0,2,0,'tax definitions dealer'),
 (3,'I','Preliminary','2','','Definitions (as amended)','<p>In this Act a dealer means any person who buys or sells goods, and includes an agent.</p>','Rule 2','Section 3','Circular 2T of 2006','Schedule A','Notification 1','Amended from 1-4-2006.','Amended section',0,2,2,1,'tax definitions dealer agent amended'),
 (4,'II','Incidence of tax','3','','Incidence of tax','<p>Every dealer whose turnover exceeds the limit shall be liable to pay tax.</p>','Rule 3','','','Schedule E','','','',0,0,3,0,'tax incidence turnover'),
 (5,'II','Incidence of tax','3','(2)','Explanation to section 3','<p>Explanation: turnover includes sales of exempt goods.</p>','','','','','','','',1,4,3,0,'tax turnover explanation');

-- ---------------------------------------------------------------- Rules
CREATE TABLE Rules (
  ID            INTEGER PRIMARY KEY,
  Chapter       TEXT COLLATE NOCASE DEFAULT '',
  Heading       TEXT COLLATE NOCASE DEFAULT '',
  RuleID        TEXT COLLATE NOCASE DEFAULT '',
  SubSection    TEXT COLLATE NOCASE DEFAULT '',
  SubHeading    TEXT COLLATE NOCASE DEFAULT '',
  Description   TEXT COLLATE NOCASE DEFAULT '',
  Rules         TEXT COLLATE NOCASE DEFAULT '',
  Acts          TEXT COLLATE NOCASE DEFAULT '',
  Circulars     TEXT COLLATE NOCASE DEFAULT '',
  Schedules     TEXT COLLATE NOCASE DEFAULT '',
  Notifications TEXT COLLATE NOCASE DEFAULT '',
  Comments      TEXT COLLATE NOCASE DEFAULT '',
  Popup         TEXT COLLATE NOCASE DEFAULT '',
  Individual    BOOLEAN DEFAULT 0,
  ParentID      INTEGER DEFAULT 0,
  PID           INTEGER DEFAULT 0,
  GID           INTEGER DEFAULT 0,
  Keywords      TEXT COLLATE NOCASE DEFAULT ''
);

INSERT INTO Rules (ID,Chapter,Heading,RuleID,SubSection,SubHeading,Description,Rules,Acts,Circulars,Schedules,Notifications,Comments,Popup,Individual,ParentID,PID,GID,Keywords) VALUES
 (1,'I','Preliminary','1','','Short title','<p>These rules may be called the Sample Value Added Tax Rules.</p>','','Section 1','','','','','',0,0,1,0,'tax rules short title'),
 (2,'II','Registration','2','','Application for registration','<p>An application for registration shall be made in Form 101.</p>','','Section 2','','','','Original text of the rule.','',0,0,2,0,'tax registration application form'),
 (3,'II','Registration','2','','Application for registration (as amended)','<p>An application for registration shall be made in Form 101 within thirty days.</p>','','Section 2','Circular 1T of 2006','','Notification 1','Amended from 1-4-2006.','Amended rule',0,2,2,1,'tax registration application form amended'),
 (4,'III','Returns','3','','Periodical returns','<p>Every registered dealer shall file a return in Form 231.</p>','','Section 3','','Schedule E','','','',0,0,3,0,'tax return periodical');

-- ---------------------------------------------------------------- Notifications
CREATE TABLE Notifications (
  ID                INTEGER PRIMARY KEY,
  NotificationID    TEXT COLLATE NOCASE DEFAULT '',      -- serial number shown
  ShortNo           TEXT COLLATE NOCASE DEFAULT '',      -- short number shown in the alphabetical index
  Authority         TEXT COLLATE NOCASE DEFAULT '',
  Heading           TEXT COLLATE NOCASE DEFAULT '',
  Description       TEXT COLLATE NOCASE DEFAULT '',
  Description1      TEXT COLLATE NOCASE DEFAULT '',
  Description2      TEXT COLLATE NOCASE DEFAULT '',
  ExtentofExemption TEXT COLLATE NOCASE DEFAULT '',
  PTRate            TEXT COLLATE NOCASE DEFAULT '',
  PTRateURD         TEXT COLLATE NOCASE DEFAULT '',
  STRate            TEXT COLLATE NOCASE DEFAULT '',
  Conditions        TEXT COLLATE NOCASE DEFAULT '',
  Comments          TEXT COLLATE NOCASE DEFAULT '',
  Popup             TEXT COLLATE NOCASE DEFAULT '',
  DateFrom          DATETIME,
  DateTo            DATETIME,
  TillDate          BOOLEAN DEFAULT 0,
  Actwise           BOOLEAN DEFAULT 0,    -- the -wise flags drive the Notification menu items
  Rulewise          BOOLEAN DEFAULT 0,
  Circularwise      BOOLEAN DEFAULT 0,
  Schedulewise      BOOLEAN DEFAULT 0,
  Listwise          BOOLEAN DEFAULT 0,
  DDQwise           BOOLEAN DEFAULT 0,
  Formwise          BOOLEAN DEFAULT 0,
  ParentID          INTEGER DEFAULT 0,
  PID               INTEGER DEFAULT 0,
  GID               INTEGER DEFAULT 0,
  Keywords          TEXT COLLATE NOCASE DEFAULT ''
);

INSERT INTO Notifications (ID,NotificationID,ShortNo,Authority,Heading,Description,Description1,Description2,ExtentofExemption,PTRate,PTRateURD,STRate,Conditions,Comments,Popup,DateFrom,DateTo,TillDate,Actwise,Rulewise,Circularwise,Schedulewise,Listwise,DDQwise,Formwise,ParentID,PID,GID,Keywords) VALUES
 (1,'1','N-1','Section 41(1)','Exemption to agricultural implements','<p>Sales of agricultural implements by any dealer.</p>','','','Whole of tax','0','0','0','<p>No conditions.</p>','Original notification.','','2005-04-01','2006-03-31',0,1,0,0,1,0,0,0,0,1,0,'tax exemption agricultural implements'),
 (2,'1','N-1','Section 41(1)','Exemption to agricultural implements and parts','<p>Sales of agricultural implements and their parts by any dealer.</p>','<p> Parts sold separately are included.</p>','','Whole of tax','0','0','0','<p>No conditions.</p>','Amended from 1-4-2006.','Amended notification','2006-04-01',NULL,1,1,0,0,1,0,0,0,1,1,1,'tax exemption agricultural implements parts amended'),
 (3,'2','N-2','Section 41(3)','Set-off on cotton fabrics','<p>Purchases of cotton fabrics by a manufacturer.</p>','','','Tax in excess of 2 per cent','2','4','4','<p>The goods are used in manufacture.</p>','','','2005-04-01',NULL,1,0,1,1,0,0,0,0,0,2,0,'tax set-off cotton fabrics'),
 (4,'3','N-3','Section 41(4)','Lists of exempted institutions','<p>Sales to institutions named in List 1.</p>','','','Whole of tax','0','0','12.5','','','','2005-04-01',NULL,1,0,0,0,1,1,0,0,0,3,0,'tax institutions list'),
 (5,'4','N-4','Section 8','Deferment under package scheme','<p>Deferment of tax for eligible units, see DDQ and Form 101.</p>','','','Deferment of tax','','','12.5','<p>Certificate of entitlement required.</p>','','','2006-04-01',NULL,1,0,0,0,0,0,1,1,0,4,0,'tax deferment package scheme');

-- ---------------------------------------------------------------- Circular
CREATE TABLE Circular (
  ID               INTEGER PRIMARY KEY,
  CircularNo       TEXT COLLATE NOCASE DEFAULT '',
  CDate            DATETIME,              -- circular date (a column name, not the cdate() function)
  Subject          TEXT COLLATE NOCASE DEFAULT '',
  Reference        TEXT COLLATE NOCASE DEFAULT '',
  Description      TEXT COLLATE NOCASE DEFAULT '',
  MoreDescription  TEXT COLLATE NOCASE DEFAULT '',
  MoreDescription1 TEXT COLLATE NOCASE DEFAULT '',
  MoreDescription2 TEXT COLLATE NOCASE DEFAULT '',
  Comments         TEXT COLLATE NOCASE DEFAULT '',
  Popup            TEXT COLLATE NOCASE DEFAULT '',
  Actwise          BOOLEAN DEFAULT 0,     -- the -wise flags drive the Circular menu items
  Rulewise         BOOLEAN DEFAULT 0,
  Notificationwise BOOLEAN DEFAULT 0,
  Schedulewise     BOOLEAN DEFAULT 0,
  Listwise         BOOLEAN DEFAULT 0,
  DDQwise          BOOLEAN DEFAULT 0,
  Formwise         BOOLEAN DEFAULT 0,
  ParentID         INTEGER DEFAULT 0,
  PID              INTEGER DEFAULT 0,
  GID              INTEGER DEFAULT 0,
  Keywords         TEXT COLLATE NOCASE DEFAULT ''
);

INSERT INTO Circular (ID,CircularNo,CDate,Subject,Reference,Description,MoreDescription,MoreDescription1,MoreDescription2,Comments,Popup,Actwise,Rulewise,Notificationwise,Schedulewise,Listwise,DDQwise,Formwise,ParentID,PID,GID,Keywords) VALUES
 (1,'Circular 1T of 2006','2006-01-10','Registration of dealers','Section 2, Rule 2','<p>Guidelines on the registration of dealers.</p>','','','','Original circular.','',1,1,0,0,0,0,0,0,1,0,'tax registration dealers'),
 (2,'Circular 1T of 2006 (Addendum)','2006-02-15','Registration of dealers (addendum)','Section 2, Rule 2','<p>Addendum to the guidelines on registration.</p>','<p>Agents must register separately.</p>','','','Amends Circular 1T of 2006.','Addendum',1,1,0,0,0,0,0,1,1,1,'tax registration dealers agents addendum'),
 (3,'Circular 2T of 2006','2006-04-05','Exemption notifications explained','Notification 1, Schedule A','<p>Explains the exemption to agricultural implements.</p>','','','','','',0,0,1,1,0,0,0,0,2,0,'tax exemption notification schedule'),
 (4,'Circular 3T of 2006','2006-06-20','Lists, DDQs and forms','List 1, Form 231','<p>Explains the printable lists, DDQ orders and return forms.</p>','','','','','',0,0,0,0,1,1,1,0,3,0,'tax lists ddq forms');

-- ---------------------------------------------------------------- InternalCircular
CREATE TABLE InternalCircular (
  ID               INTEGER PRIMARY KEY,
  CircularNo       TEXT COLLATE NOCASE DEFAULT '',
  CDate            DATETIME,
  Subject          TEXT COLLATE NOCASE DEFAULT '',
  Reference        TEXT COLLATE NOCASE DEFAULT '',
  Description      TEXT COLLATE NOCASE DEFAULT '',
  MoreDescription  TEXT COLLATE NOCASE DEFAULT '',
  MoreDescription1 TEXT COLLATE NOCASE DEFAULT '',
  MoreDescription2 TEXT COLLATE NOCASE DEFAULT '',
  Comments         TEXT COLLATE NOCASE DEFAULT '',
  Popup            TEXT COLLATE NOCASE DEFAULT '',
  ParentID         INTEGER DEFAULT 0,
  PID              INTEGER DEFAULT 0,
  GID              INTEGER DEFAULT 0,
  Keywords         TEXT COLLATE NOCASE DEFAULT ''
);

INSERT INTO InternalCircular (ID,CircularNo,CDate,Subject,Reference,Description,MoreDescription,MoreDescription1,MoreDescription2,Comments,Popup,ParentID,PID,GID,Keywords) VALUES
 (1,'Internal Circular 1 of 2006','2006-03-01','Office procedure for returns','Rule 3','<p>Returns are to be checked within a week.</p>','','','','','',0,1,0,'tax returns office procedure'),
 (2,'Internal Circular 2 of 2006','2006-05-02','Visits to dealers','Section 3','<p>Officers shall record every visit.</p>','','','','Original text.','',0,2,0,'tax visits dealers'),
 (3,'Internal Circular 2 of 2006 (Revised)','2006-07-12','Visits to dealers (revised)','Section 3','<p>Officers shall record every visit in the register.</p>','','','','Revises Internal Circular 2.','Revised',2,2,1,'tax visits dealers register revised');

-- ---------------------------------------------------------------- DDQ
-- DDQ has no Individual column: DDQs.vb DDQHistoryTemp runs
-- "... FROM DDQ LEFT JOIN Schedule ... where individual=false", which would be
-- ambiguous if both tables had the column; it must resolve to Schedule.Individual.
-- DateFrom/DateTo are TEXT ('yyyy-MM-dd'), not DATETIME: DDQs.vb compares
-- rsSchedule.Fields("DateFrom").Value <> "" for the "Other" rulings, which fails
-- on a DateTime value. TillDate is never NULL (the history pages test = False).
CREATE TABLE DDQ (
  ID             INTEGER PRIMARY KEY,
  DDQRefNo       TEXT COLLATE NOCASE DEFAULT '',
  ODate          DATETIME,                -- order date
  Heading        TEXT COLLATE NOCASE DEFAULT '',
  Commodity      TEXT COLLATE NOCASE DEFAULT '',
  Applicants     TEXT COLLATE NOCASE DEFAULT '',
  ScheduleID     INTEGER,                 -- Schedule.ID of the related entry (LEFT JOIN)
  OtherLink      TEXT COLLATE NOCASE DEFAULT '',
  BriefFacts     TEXT COLLATE NOCASE DEFAULT '',
  MoreBriefFacts TEXT COLLATE NOCASE DEFAULT '',
  BriefFacts1    TEXT COLLATE NOCASE DEFAULT '',
  BriefFacts2    TEXT COLLATE NOCASE DEFAULT '',
  OrderText      TEXT COLLATE NOCASE DEFAULT '',
  DateFrom       TEXT COLLATE NOCASE DEFAULT '',
  DateTo         TEXT COLLATE NOCASE DEFAULT '',
  TillDate       BOOLEAN DEFAULT 0,
  "References"   TEXT COLLATE NOCASE DEFAULT '',
  Comments       TEXT COLLATE NOCASE DEFAULT '',
  Popup          TEXT COLLATE NOCASE DEFAULT '',
  ParentID       INTEGER DEFAULT 0,
  PID            INTEGER DEFAULT 0,
  GID            INTEGER DEFAULT 0,
  Keywords       TEXT COLLATE NOCASE DEFAULT ''
);

INSERT INTO DDQ (ID,DDQRefNo,ODate,Heading,Commodity,Applicants,ScheduleID,OtherLink,BriefFacts,MoreBriefFacts,BriefFacts1,BriefFacts2,OrderText,DateFrom,DateTo,TillDate,"References",Comments,Popup,ParentID,PID,GID,Keywords) VALUES
 (1,'DDQ-11-2006/1','2006-05-10','Rate of tax on printed books','Printed books','Sample Publishers Ltd',3,'','<p>The applicant sells printed books.</p>','','','','<p>Printed books fall in entry A-2 and are free of tax.</p>','2005-04-01','2006-03-31',0,'Schedule A-2','','',0,1,0,'tax books ddq'),
 (2,'DDQ-11-2006/2','2006-08-21','Rate of tax on cotton fabrics','Cotton fabrics','Example Textiles Pvt Ltd',8,'','<p>The applicant makes cotton fabrics.</p>','','','','<p>Cotton fabrics fall in entry C-1 at 4 per cent.</p>','2005-04-01','2006-09-30',0,'Schedule C-1','Original order.','',0,2,0,'tax cotton fabrics ddq'),
 (3,'DDQ-11-2006/2 (Review)','2006-10-02','Rate of tax on cotton fabrics (review)','Cotton fabrics','Example Textiles Pvt Ltd',8,'','<p>Review of the earlier order on cotton fabrics.</p>','','','','<p>The earlier order is confirmed.</p>','2006-10-01','2007-03-31',1,'Schedule C-1','Review order.','Reviewed',2,2,1,'tax cotton fabrics ddq review');

-- ---------------------------------------------------------------- vForm
-- FormType 'R' = rule forms, 'P' = misc forms, 'N' = notification forms.
-- Subject matches the Tag of the Rule Forms / Misc Forms menu items
-- (frmMainMDI.Designer.vb), compared with LIKE (case-insensitive).
CREATE TABLE vForm (
  ID           INTEGER PRIMARY KEY,
  FormType     TEXT COLLATE NOCASE DEFAULT '',
  Subject      TEXT COLLATE NOCASE DEFAULT '',
  FormName     TEXT COLLATE NOCASE DEFAULT '',
  Heading      TEXT COLLATE NOCASE DEFAULT '',
  ActualForm   TEXT COLLATE NOCASE DEFAULT '',           -- file name under Reports\ (EditableForm link)
  LinkedRule   TEXT COLLATE NOCASE DEFAULT '',
  LinkedAct    TEXT COLLATE NOCASE DEFAULT '',
  BriefFacts   TEXT COLLATE NOCASE DEFAULT '',
  "References" TEXT COLLATE NOCASE DEFAULT '',
  Comments     TEXT COLLATE NOCASE DEFAULT '',
  Popup        TEXT COLLATE NOCASE DEFAULT '',
  ParentID     INTEGER DEFAULT 0,
  PID          INTEGER DEFAULT 0,
  GID          INTEGER DEFAULT 0,
  Keywords     TEXT COLLATE NOCASE DEFAULT ''
);

INSERT INTO vForm (ID,FormType,Subject,FormName,Heading,ActualForm,LinkedRule,LinkedAct,BriefFacts,"References",Comments,Popup,ParentID,PID,GID,Keywords) VALUES
 (1,'R','Registration','Form 101','Application for registration','Form101.doc','Rule 2','Section 2','<p>To be filed by a dealer applying for registration.</p>','Rule 2','Original form.','',0,1,0,'tax registration form application'),
 (2,'R','Registration','Form 101','Application for registration (revised)','Form101R.doc','Rule 2','Section 2','<p>Revised form with a column for agents.</p>','Rule 2','Revised from 1-4-2006.','Revised form',1,1,1,'tax registration form application revised'),
 (3,'R','Return/Challans','Form 231','Return of turnover','Form231.doc','Rule 3','Section 3','<p>Periodical return for registered dealers.</p>','Rule 3','','',0,2,0,'tax return challan form'),
 (4,'R','Appeal','Form 301','Memorandum of appeal','Form301.doc','Rule 4','Section 5','<p>Appeal against an assessment order.</p>','','','',0,3,0,'tax appeal form'),
 (5,'R','Tax Clearance','Form 401','Tax clearance certificate','Form401.doc','Rule 5','Section 6','<p>Certificate that no tax is due.</p>','','','',0,4,0,'tax clearance certificate form'),
 (6,'P','CST Forms','Form C','Declaration for inter-State purchase','FormC.doc','','Central Sales Tax Act','<p>Declaration given by the purchasing dealer.</p>','','','',0,10,0,'tax cst declaration form'),
 (7,'P','CST Forms','Form H','Certificate of export','FormH.doc','','Central Sales Tax Act','<p>Certificate for sales in the course of export.</p>','','','',0,11,0,'tax cst export form'),
 (8,'P','PT forms','PT Form I','Profession tax return','PTFormI.doc','','Profession Tax Act','<p>Return of profession tax.</p>','','','',0,12,0,'tax profession form'),
 (9,'P','applications','Form R1','Application for refund','FormR1.doc','Rule 6','Section 7','<p>Application for refund of excess tax.</p>','','','',0,13,0,'tax refund application form'),
 (10,'N','Notification','Form N-1','Certificate under Notification 1','FormN1.doc','','Section 41','<p>Certificate required for the exemption in Notification 1.</p>','Notification 1','','',0,20,0,'tax notification certificate form'),
 (11,'N','Notification','Form N-4','Entitlement certificate under Notification 4','FormN4.doc','','Section 8','<p>Certificate of entitlement for deferment.</p>','Notification 4','','',0,21,0,'tax notification deferment form'),
 (12,'N','Notification','Form N-1','Certificate under Notification 1 (revised)','FormN1R.doc','','Section 41','<p>Revised certificate for the exemption in Notification 1.</p>','Notification 1','Revised form.','Revised form',10,20,1,'tax notification certificate form revised'),
 (13,'P','CST Forms','Form C','Declaration for inter-State purchase (revised)','FormCR.doc','','Central Sales Tax Act','<p>Revised declaration given by the purchasing dealer.</p>','','Revised form.','Revised form',6,10,1,'tax cst declaration form revised'),
 (14,'R','Acknowledgement','Form 102','Acknowledgement of application','','','','','','','',0,30,0,''),
 (15,'R','Agent','Form 103','Appointment of an agent','','','','','','','',0,31,0,''),
 (16,'R','Applications','Form 104','Application for a certificate','','','','','','','',0,32,0,''),
 (17,'R','Assessment Order','Form 305','Order of assessment','','','','','','','',0,33,0,''),
 (18,'R','Cancellation of Registration','Form 106','Application for cancellation of registration','','','','','','','',0,34,0,''),
 (19,'R','Declarations','Form 107','Declaration of business','','','','','','','',0,35,0,''),
 (20,'R','Intimation','Form 108','Intimation of change','','','','','','','',0,36,0,''),
 (21,'R','Letter of Authority','Form 109','Letter of authority','','','','','','','',0,37,0,''),
 (22,'R','Luxury Tax','Form LT-1','Luxury tax return','','','','','','','',0,38,0,''),
 (23,'R','Miscellaneous','Form 501','Miscellaneous declaration','','','','','','','',0,39,0,''),
 (24,'R','Notice','Form 302','Notice of hearing','','','','','','','',0,40,0,''),
 (25,'R','Order','Form 303','Order on appeal','','','','','','','',0,41,0,''),
 (26,'R','Return/Composition','Form 234','Return for composition dealers','','','','','','','',0,42,0,''),
 (27,'R','TDS','Form 402','Certificate of tax deducted at source','','','','','','','',0,43,0,''),
 (28,'P','luxury Tax','Form LT-A','Application under the luxury tax','','','','','','','',0,44,0,''),
 (29,'P','Other misc. Form','Form M-1','Other miscellaneous form','','','','','','','',0,45,0,''),
 (30,'R','Stay Order','Form 304','Order of stay of recovery','','','','','','','',0,46,0,'');

-- ---------------------------------------------------------------- List (printable lists)
CREATE TABLE List (
  ID           INTEGER PRIMARY KEY,
  ShortNo      TEXT COLLATE NOCASE DEFAULT '',
  Heading      TEXT COLLATE NOCASE DEFAULT '',
  Description  TEXT COLLATE NOCASE DEFAULT '',
  Description1 TEXT COLLATE NOCASE DEFAULT '',
  Description2 TEXT COLLATE NOCASE DEFAULT '',
  Description3 TEXT COLLATE NOCASE DEFAULT '',
  Description4 TEXT COLLATE NOCASE DEFAULT '',
  Description5 TEXT COLLATE NOCASE DEFAULT '',
  Description6 TEXT COLLATE NOCASE DEFAULT '',
  Popup        TEXT COLLATE NOCASE DEFAULT '',
  PID          INTEGER DEFAULT 0,
  GID          INTEGER DEFAULT 0,
  Keywords     TEXT COLLATE NOCASE DEFAULT ''
);

INSERT INTO List (ID,ShortNo,Heading,Description,Description1,Description2,Description3,Description4,Description5,Description6,Popup,PID,GID,Keywords) VALUES
 (1,'N-3','List 1: Institutions exempt under Notification 3','<p>1. Sample Charitable Hospital.</p>','<p>2. Sample School for the Blind.</p>','','','','','','',1,0,'tax list institutions'),
 (2,'N-4','List 2: Units eligible for deferment','<p>1. Example Textiles Pvt Ltd.</p>','<p>2. Sample Bicycle Works.</p>','','','','','','',2,0,'tax list deferment units');

-- ---------------------------------------------------------------- Alphabetical
CREATE TABLE Alphabetical (
  ID                INTEGER PRIMARY KEY,
  Heading           TEXT COLLATE NOCASE DEFAULT '',      -- commodity; the index filters on its first letter
  SubHeading        TEXT COLLATE NOCASE DEFAULT '',
  CompositionRate   TEXT COLLATE NOCASE DEFAULT '',
  RateofSalesTax    TEXT COLLATE NOCASE DEFAULT '',
  RateOFPurchaseTax TEXT COLLATE NOCASE DEFAULT '',
  DateFrom          DATETIME,
  DateTo            DATETIME,             -- NULL means "Till Date"
  "References"      TEXT COLLATE NOCASE DEFAULT '',
  ScheduleID        INTEGER,              -- Schedule.ID
  NotificationID    INTEGER,              -- Notifications.ID
  NotificationID1   INTEGER,              -- Notifications.ID (second notification)
  ListID            INTEGER,              -- List.ID
  PID               INTEGER DEFAULT 0,
  GID               INTEGER DEFAULT 0,
  Keywords          TEXT COLLATE NOCASE DEFAULT ''
);

INSERT INTO Alphabetical (ID,Heading,SubHeading,CompositionRate,RateofSalesTax,RateOFPurchaseTax,DateFrom,DateTo,"References",ScheduleID,NotificationID,NotificationID1,ListID,PID,GID,Keywords) VALUES
 (1,'Agricultural implements','Worked by hand or animal','','0','0','2005-04-01','2006-03-31','Circular 2T of 2006',1,1,NULL,NULL,1,0,'tax agricultural implements'),
 (2,'Agricultural implements and parts','Worked by hand or animal','','0','0','2006-04-01',NULL,'Circular 2T of 2006',2,2,NULL,NULL,2,0,'tax agricultural implements parts'),
 (3,'Bicycles','Including parts','','0','0','2005-04-01',NULL,'',4,NULL,NULL,2,3,0,'tax free bicycle'),
 (4,'Books','Printed books','','0','0','2005-04-01',NULL,'DDQ-11-2006/1',3,4,NULL,1,4,0,'tax books'),
 (5,'Cotton fabrics','All kinds','1','4','2','2005-04-01',NULL,'DDQ-11-2006/2',8,3,5,NULL,5,0,'tax cotton fabrics'),
 (6,'Gold ornaments (goldsmith''s)','','1','1','1','2005-04-01',NULL,'',6,NULL,NULL,NULL,6,0,'tax gold ornaments'),
 (7,'Liquor','Country and foreign','','20','20','2005-04-01',NULL,'',10,NULL,NULL,NULL,7,0,'tax liquor'),
 (8,'Tractors','And trailers','','4','4','2005-04-01','2006-03-31','',9,NULL,NULL,NULL,8,0,'tax tractors');

-- ================================================================ licence tables
-- These ship EMPTY; the registration / activation forms fill them.

-- frmProductActivation.vb runs "update registration set License=LicenseYES".
-- On SQLite an unquoted LicenseYES must name a column, so Registration has a
-- LicenseYES column whose default is 'YES': the statement then copies 'YES' into
-- License for the registered row (the code itself is not changed).
CREATE TABLE Registration (
  License_Name   TEXT COLLATE NOCASE DEFAULT '',
  Address1       TEXT COLLATE NOCASE DEFAULT '',
  Address2       TEXT COLLATE NOCASE DEFAULT '',
  Address3       TEXT COLLATE NOCASE DEFAULT '',
  teleno         TEXT COLLATE NOCASE DEFAULT '',
  EmailID        TEXT COLLATE NOCASE DEFAULT '',
  Remark         TEXT COLLATE NOCASE DEFAULT '',
  No_of_Licenses TEXT COLLATE NOCASE DEFAULT '',         -- text from a TextBox, later encrypted as text
  login_id       TEXT COLLATE NOCASE DEFAULT '0',
  License        TEXT COLLATE NOCASE DEFAULT 'NO',
  LicenseYES     TEXT COLLATE NOCASE DEFAULT 'YES'
);

-- End_Date is TEXT, not DATETIME: frmRegistration.vb writes it into the SQL as
-- the culture's date text (e.g. '01/15/2028'), which a DATETIME column reads back
-- as NULL under Mono.Data.Sqlite, so frmRenewal.vb's CDate(End_Date.ToString())
-- would fail. As TEXT it reads back as written; frmRenewal's later update (a
-- Date parameter) stores 'yyyy-MM-dd', which CDate also reads.
CREATE TABLE User_Details (
  User_Name     TEXT COLLATE NOCASE DEFAULT '',
  User_Password TEXT COLLATE NOCASE DEFAULT '',
  Lock_Status   TEXT COLLATE NOCASE DEFAULT '',
  End_Date      TEXT COLLATE NOCASE,
  clientMsg     TEXT COLLATE NOCASE DEFAULT '',
  Login_User    INTEGER DEFAULT 0
);

-- Product_Installation_Date is TEXT: frmProductActivation.vb stores it as
-- 'dd-MM-yyyy' text (Format(Date.Today, "dd-MM-yyyy")).
CREATE TABLE Product_No (
  Product_Sr_No             TEXT COLLATE NOCASE DEFAULT '',
  Product_Installation_No   TEXT COLLATE NOCASE DEFAULT '',
  Product_Activation_No     TEXT COLLATE NOCASE DEFAULT '',
  Product_Installation_Date TEXT COLLATE NOCASE DEFAULT ''
);

-- ID is a plain column (no primary key): rows are inserted without it and it is
-- set later from the licence server's ClientID ("update licensetable set ID=?").
-- ExpiryDate/RegDate are TEXT: License.vb writes them from .ToString values.
CREATE TABLE LicenseTable (
  ID          INTEGER,
  ClientName  TEXT COLLATE NOCASE DEFAULT '',
  Node        TEXT COLLATE NOCASE DEFAULT '',
  MachineCode TEXT COLLATE NOCASE DEFAULT '',
  ProductNo   TEXT COLLATE NOCASE DEFAULT '',
  LicenseKey  TEXT COLLATE NOCASE DEFAULT '',
  ProductName TEXT COLLATE NOCASE DEFAULT '',
  ExpiryDate  TEXT COLLATE NOCASE DEFAULT '',
  RegDate     TEXT COLLATE NOCASE DEFAULT '',
  Block       TEXT COLLATE NOCASE DEFAULT ''
);
