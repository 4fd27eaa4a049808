-- Stands in for a small Zalnevel school database: sample data for one school, loaded after schema.sql.
-- Start the program as: PayrollDirectDeposit.exe "<conn>" 1 1   (user 1 = System Supervisor, school 1).
-- Dates are relative to the day of loading, so the unpaid paychecks stay inside the 365-day window.

-- Bank set-ups keep routing numbers encrypted the way DataAccessLayer/EncryptionHelper.vb does: AES-128-CBC, zero IV,
-- PKCS7 padding, key = MD5(4 little-endian bytes of the key number + 10 zero bytes), plaintext = Base64 of the ASCII text.
-- ExtrasData.Data1 holds it as upper-case hex, PersonConfidential.EncryptedSSN as raw bytes.
CREATE EXTENSION IF NOT EXISTS pgcrypto;
CREATE FUNCTION pg_temp.dd_encrypt(v text, k integer) RETURNS bytea LANGUAGE sql AS $$
    SELECT encrypt_iv(convert_to(translate(encode(convert_to(v, 'UTF8'), 'base64'), E'\n', ''), 'UTF8'),
                      decode(md5(decode(substr(h, 7, 2) || substr(h, 5, 2) || substr(h, 3, 2) || substr(h, 1, 2) || repeat('00', 10), 'hex')), 'hex'),
                      '\x00000000000000000000000000000000'::bytea, 'aes-cbc/pad:pkcs')
    FROM (SELECT lpad(to_hex(k), 8, '0') AS h) x
$$;
CREATE FUNCTION pg_temp.dd_hex(v text, k integer) RETURNS text LANGUAGE sql AS $$
    SELECT upper(encode(pg_temp.dd_encrypt(v, k), 'hex'))
$$;

INSERT INTO ExtendedProperties VALUES ('VER', '10.2.6117.0');

INSERT INTO Regions VALUES (1, 'Central Valley Region');

INSERT INTO Schools (SchoolID, RegionID, Code, SchoolName, Director, EmailAddress, Address1, Address2, City, Region, PostalCode,
                     AreaCode1, PhoneNumber1, AreaCode2, PhoneNumber2, AreaCodeFax, FaxNumber, SortOrder)
VALUES (1, 1, 'SLC01', 'Sunshine Learning Center', 'Dana Reyes', 'office@sunshinelc.example', '1450 Orchard Avenue', 'Suite B',
        'Fresno', 'CA', '93721', '559', '555-0142', '559', '555-0143', '559', '555-0199', 1);

-- Users: 1 System Supervisor, 2 Center Director (limits read, Direct Deposit allowed), 3 Teacher (Direct Deposit denied).
INSERT INTO TypesTable VALUES
    (1, 'UserGroup', 'System Supervisor'),
    (2, 'UserGroup', 'Center Director'),
    (3, 'UserGroup', 'Teacher');

INSERT INTO UserGroupLimits VALUES
    (2, 20, 5, 12, 0),
    (2, 30, 10, 45, 0),
    (3, 30, 10, 45, 0),
    (3, 30, 10, 46, 0);

INSERT INTO Persons (PersonID, FirstName, MiddleInit, LastName, DOB, Gender, Email, IdentificationNumber) VALUES
    (1, 'Pat', 'J', 'Morgan', '1975-02-03', 'F', 'pmorgan@sunshinelc.example', 'A0001'),
    (2, 'Dana', '', 'Reyes', '1981-07-19', 'F', 'dreyes@sunshinelc.example', 'A0002'),
    (3, 'Chris', 'A', 'Bell', '1992-12-08', 'M', 'cbell@sunshinelc.example', 'A0003'),
    (101, 'Maria', 'L', 'Lopez', '1988-04-12', 'F', 'maria.lopez@mail.example', 'E1001'),
    (102, 'James', 'T', 'Carter', '1979-09-30', 'M', 'jcarter@mail.example', 'E1002'),
    (103, 'Aisha', '', 'Khan', '1995-01-22', 'F', 'aisha.khan@mail.example', 'E1003'),
    (104, 'Tom', '', 'Nguyen', '1990-06-05', 'M', 'tom.nguyen@mail.example', 'E1004'),
    (105, 'Linda', 'R', 'Park', '1983-11-17', 'F', 'lpark@mail.example', 'E1005');

INSERT INTO ZalneVelUsers VALUES
    (1, 1, 'Administrator', 'PMORGAN', 'pmorgan', 1, true),
    (2, 2, 'Director', 'DREYES', 'dreyes', 2, true),
    (3, 3, 'Lead Teacher', 'CBELL', 'cbell', 3, true);

INSERT INTO PersonAddresses VALUES
    (101, '322 Maple Street', 'Apt 4', 'Fresno', 'CA', '93704'),
    (102, '88 Cedar Lane', '', 'Clovis', 'CA', '93612'),
    (103, '1901 W Shaw Ave', 'Unit 12', 'Fresno', 'CA', '93711'),
    (104, '47 Pine Court', '', 'Madera', 'CA', '93637'),
    (105, '610 Elm Drive', '', 'Fresno', 'CA', '93726');

INSERT INTO PersonPhones (PersonID, AreaCode, PhoneNumber, Description, Extension, SortOrder) VALUES
    (101, '559', '555-0110', 'Home', '', 1),
    (101, '559', '555-0111', 'Cell', '', 2),
    (102, '559', '555-0120', 'Cell', '', 1),
    (102, '559', '555-0142', 'Work', '12', 2),
    (104, '559', '555-0140', 'Home', '', 1);

INSERT INTO PersonConfidential VALUES
    (101, '###-##-4821', pg_temp.dd_encrypt('123-45-4821', 101)),
    (102, '###-##-7310', pg_temp.dd_encrypt('234-56-7310', 102)),
    (104, '###-##-0456', pg_temp.dd_encrypt('345-67-0456', 104)),
    (105, '###-##-9988', NULL);

-- Options: the region overrides the default GL post-date limit, the school shows the masked SSN on stubs.
INSERT INTO OptionsDefault VALUES
    (1, 'GL_PostDateLimit', 'three months'),
    (2, 'PR_CheckStubSSN', 'Do Not Print');
INSERT INTO OptionsRegion VALUES (1, 1, 'one year');
INSERT INTO OptionsSchool VALUES (2, 1, 'Masked SSN');

-- Checkbooks (asset, IsCheckBook): 10 not set up for direct deposit, 11 set up, 12 set up but incomplete, 13 inactive.
INSERT INTO GLAccounts (GLAccountID, GLAccountNumber, Description, GLAccountType, GLAccountTypeID, GLAccountGroupID, SortOrder,
                        IsBankAccount, IsActive, IsCheckBook, BankAcctSortOrder) VALUES
    (10, '1010', 'Operating Checking', -1, 1, 100, 10, true, true, true, 2),
    (11, '1020', 'Payroll Checking', -1, 1, 100, 20, true, true, true, 1),
    (12, '1030', 'Reserve Checking', -1, 1, 100, 30, true, true, true, 3),
    (13, '1040', 'Old Checking (closed)', -1, 1, 100, 40, true, false, true, 4),
    (14, '1100', 'Money Market Savings', -1, 1, 100, 50, true, true, false, NULL),
    (15, '1200', 'Employee Advances', -1, 1, 110, 60, false, true, false, NULL),
    (20, '2100', 'Payroll Taxes Payable', 1, 2, 200, 100, false, true, false, NULL),
    (21, '2110', 'Health Insurance Payable', 1, 2, 200, 110, false, true, false, NULL),
    (30, '5000', 'Salaries and Wages', -1, 5, 500, 200, false, true, false, NULL),
    (31, '5010', 'Compensated Absences', -1, 5, 500, 210, false, true, false, NULL),
    (32, '5200', 'Mileage and Allowances', -1, 5, 520, 220, false, true, false, NULL);

INSERT INTO WorkAreas VALUES
    (1, 1, 'Infant Room', 1, true, 1),
    (2, 1, 'Toddler Room', 1, true, 2),
    (3, 1, 'Preschool Room', 1, true, 3),
    (4, 1, 'Kitchen', 2, true, 4),
    (5, 1, 'Office', 3, true, 5),
    (6, 1, 'Summer Camp', 1, false, 6);

INSERT INTO PayCodes VALUES
    (1, 30, 'Regular', true, true, 1, false, false),
    (2, 30, 'Salary', false, true, 2, false, false),
    (3, 30, 'Holiday', false, true, 3, false, false),
    (4, 31, 'Vacation', false, true, 4, true, true),
    (5, 31, 'Sick Leave', false, true, 5, true, true),
    (6, 31, 'Personal Day', false, true, 6, true, false),
    (7, 30, 'Substitute', true, false, 7, false, false);

INSERT INTO WithholdingGroups VALUES
    (1, 'FedTax', 'Federal Income Tax', 10),
    (2, 'SocSec', 'Social Security', 20),
    (3, 'Medicare', 'Medicare', 30),
    (4, 'StateTax', 'State Income Tax -', 40),
    (5, 'Health', 'Health Insurance', 50),
    (6, 'fedeic', 'Earned Income Credit', 60);

-- Employees (EmployeeSchoolID / PersonID): 1/101 Maria Lopez, 2/102 James Carter (salaried), 3/103 Aisha Khan (no bank set-up),
-- 4/104 Tom Nguyen (one paycheck too old), 5/105 Linda Park (terminated, paid from checkbook 10).
INSERT INTO EmployeeSchools VALUES
    (1, 101, 1, 1, 1, false, 'Currently Employed', '2019-08-15', '2019-08-15'),
    (2, 102, 1, 1, 5, false, 'Currently Employed', '2015-03-01', '2015-03-01'),
    (3, 103, 1, 1, 2, false, 'Currently Employed', current_date - 120, current_date - 120),
    (4, 104, 1, 1, 4, false, 'Currently Employed', '2021-02-01', '2021-02-01'),
    (5, 105, 1, 1, 3, false, 'Terminated', current_date - 30, '2017-05-10');

-- Paychecks: 1 and 3 already paid (check numbers 5001/5002), 9 voided, all others wait for direct deposit.
INSERT INTO PayCheckSummary (PayCheckSummaryID, EmployeeSchoolID, ZalneVelUserID, GLAccountID, PayPeriodStartDate, PayPeriodEndDate,
                             PostDate, PrintDate, CheckNumber, Advance, AdvanceRepay, CheckAmount, VoidDate, VoidZalnevelUserID, Comment, VoidComment) VALUES
    (1, 1, 1, 11, current_date - 31, current_date - 18, current_date - 16, current_date - 15, 5001, 0, 0, 0, '1900-01-01', -1, 'Biweekly payroll', ''),
    (2, 1, 1, 11, current_date - 17, current_date - 4, current_date - 2, '1900-01-01', 0, 0, 0, 0, '1900-01-01', -1, 'Biweekly payroll', ''),
    (3, 2, 1, 11, current_date - 31, current_date - 18, current_date - 16, current_date - 15, 5002, 200, 0, 0, '1900-01-01', -1, 'Biweekly payroll, advance 200.00', ''),
    (4, 2, 1, 11, current_date - 17, current_date - 4, current_date - 2, '1900-01-01', 0, 0, 50, 0, '1900-01-01', -1, 'Biweekly payroll', ''),
    (5, 3, 1, 11, current_date - 17, current_date - 4, current_date - 2, '1900-01-01', 0, 0, 0, 0, '1900-01-01', -1, 'Biweekly payroll', ''),
    (6, 4, 1, 11, current_date - 414, current_date - 401, current_date - 400, '1900-01-01', 0, 0, 0, 0, '1900-01-01', -1, 'Late correction', ''),
    (7, 4, 1, 11, current_date - 17, current_date - 4, current_date - 2, '1900-01-01', 0, 0, 0, 0, '1900-01-01', -1, 'Biweekly payroll', ''),
    (8, 5, 1, 10, current_date - 45, current_date - 32, current_date - 30, '1900-01-01', 0, 0, 0, 0, '1900-01-01', -1, 'Final paycheck', ''),
    (9, 1, 1, 11, current_date - 17, current_date - 4, current_date - 3, '1900-01-01', 0, 0, 0, 0, current_date - 1, 1, 'Biweekly payroll', 'Entered twice');

INSERT INTO PayCheckGrossPay (PayCheckGrossID, PayCheckSummaryID, WorkedSchoolID, WorkAreaID, PayCodeID, STHours, OTHours, STRate, OTRate, Salary, OPHours, OPRate) VALUES
    (1, 1, 1, 1, 1, 80, 0, 15.50, 23.25, 0, 0, 0),
    (2, 2, 1, 1, 1, 72, 3.5, 15.50, 23.25, 0, 0, 0),
    (3, 2, 1, 1, 4, 8, 0, 15.50, 0, 0, 0, 0),
    (4, 3, 1, 5, 2, 80, 0, 0, 0, 2307.69, 0, 0),
    (5, 4, 1, 5, 2, 72, 0, 0, 0, 2076.92, 0, 0),
    (6, 4, 1, 5, 5, 8, 0, 28.8462, 0, 0, 0, 0),
    (7, 5, 1, 2, 1, 64, 0, 13.75, 20.625, 0, 4, 14.00),
    (8, 6, 1, 4, 1, 40, 0, 14.25, 21.375, 0, 0, 0),
    (9, 7, 1, 4, 1, 76, 2, 14.75, 22.125, 0, 0, 0),
    (10, 7, 1, 4, 3, 8, 0, 14.75, 0, 0, 0, 0),
    (11, 8, 1, 3, 1, 60, 0, 16.00, 24.00, 0, 0, 0),
    (12, 9, 1, 1, 1, 80, 0, 15.50, 23.25, 0, 0, 0);

INSERT INTO MiscExpenses VALUES
    (1, 2, 32, 'Mileage reimbursement - field trip', 32.40),
    (2, 4, 32, 'Parking', 0),
    (3, 7, 32, 'Uniform allowance', 25.00);

-- Withholdings from each paycheck's gross: 8% federal, 6.2% social security, 1.45% Medicare, 3% state,
-- health insurance 45.00 for employees 1, 2 and 4, earned income credit 20.00 for employee 3.
INSERT INTO PayCheckWithholding (PayCheckWithholdingID, PayCheckSummaryID, WithholdingGroupID, Amount)
SELECT row_number() OVER (ORDER BY w.PayCheckSummaryID, w.GroupID), w.PayCheckSummaryID, w.GroupID, w.Amount
FROM (SELECT g.PayCheckSummaryID, r.GroupID, round(g.Gross * r.Pct, 2) AS Amount
      FROM (SELECT PayCheckSummaryID, SUM(round(STHours * STRate, 2) + round(OTHours * OTRate, 2) + round(OPHours * OPRate, 2) + Salary) AS Gross
            FROM PayCheckGrossPay GROUP BY PayCheckSummaryID) g
      CROSS JOIN (VALUES (1, 0.08), (2, 0.062), (3, 0.0145), (4, 0.03)) r(GroupID, Pct)
      UNION ALL
      SELECT s.PayCheckSummaryID, 5, 45.00 FROM PayCheckSummary s WHERE s.EmployeeSchoolID IN (1, 2, 4)
      UNION ALL
      SELECT s.PayCheckSummaryID, 6, 20.00 FROM PayCheckSummary s WHERE s.EmployeeSchoolID = 3) w;

-- Net pay = gross - withholdings + earned income credit + miscellaneous + advance - advance repayment.
UPDATE PayCheckSummary s
SET CheckAmount = (SELECT SUM(round(STHours * STRate, 2) + round(OTHours * OTRate, 2) + round(OPHours * OPRate, 2) + Salary)
                   FROM PayCheckGrossPay g WHERE g.PayCheckSummaryID = s.PayCheckSummaryID)
                - (SELECT COALESCE(SUM(CASE WHEN w.WithholdingGroupID = 6 THEN -w.Amount ELSE w.Amount END), 0)
                   FROM PayCheckWithholding w WHERE w.PayCheckSummaryID = s.PayCheckSummaryID AND NOT w.IsExcluded)
                + (SELECT COALESCE(SUM(m.Amount), 0) FROM MiscExpenses m WHERE m.PayCheckSummaryID = s.PayCheckSummaryID)
                + s.Advance - s.AdvanceRepay;

INSERT INTO PayrollAdvance VALUES (1, 0), (2, 75.00);

-- Leave accruals every two weeks over the last 200 days (vacation and sick for employees 1 and 2, sick for 3),
-- plus a personal day for employee 1 (a balance not printed on stubs).
INSERT INTO EmployeeBenefitEarned (EmployeeSchoolID, PayCodeID, EarnedDate, HoursEarned, Comment)
SELECT a.EmployeeSchoolID, a.PayCodeID, d::timestamp, a.Hours, 'Biweekly accrual'
FROM (VALUES (1, 4, 3.08), (1, 5, 2.00), (2, 4, 6.15), (2, 5, 3.00), (3, 5, 1.50)) a(EmployeeSchoolID, PayCodeID, Hours)
CROSS JOIN generate_series(current_date - 200, current_date - 4, interval '14 days') d
ORDER BY d, a.EmployeeSchoolID, a.PayCodeID;
INSERT INTO EmployeeBenefitEarned (EmployeeSchoolID, PayCodeID, EarnedDate, HoursEarned, Comment)
VALUES (1, 6, current_date - 60, 8.00, 'Annual personal day');

-- Check layout for PR_Payroll: the deposit notice text (label 3) and the employee address (label 8).
INSERT INTO CheckPrintingSettings (PrintContext, PrintSettings, DateSaved) VALUES (0, convert_to(
'<?xml version="1.0"?>
<CheckPrintingDesignerSettings xmlns:xsi="http://www.w3.org/2001/XMLSchema-instance" xmlns:xsd="http://www.w3.org/2001/XMLSchema">
  <FontSize>10</FontSize>
  <CheckPrintingStyle>0</CheckPrintingStyle>
  <DesignerObjects>
    <CheckPrintingDesignerObject><LabelType>3</LabelType><LabelX>500</LabelX><LabelY>500</LabelY><IsSelected>false</IsSelected></CheckPrintingDesignerObject>
    <CheckPrintingDesignerObject><LabelType>8</LabelType><LabelX>500</LabelX><LabelY>1200</LabelY><IsSelected>false</IsSelected></CheckPrintingDesignerObject>
  </DesignerObjects>
</CheckPrintingDesignerSettings>', 'UTF8'), current_date - 90);

-- Direct-deposit set-ups (ExtraID 200, SchoolID -1). Checkbook Data2 fields (separator chr(30)): company id, name on
-- account, bank, account type (0 checking / 1 savings), account number, offset YES/NO, comment, file type.
-- Employee Data2 fields: account number, name on account, bank, phone, individual id, account type.
INSERT INTO ExtrasData (ExtraID, RecordType, SchoolID, KeyValue, Data1, Data2) VALUES
    (200, 1, -1, '11', pg_temp.dd_hex('021000021', 11),
     concat_ws(chr(30), '1234567890', 'SUNSHINE LEARNING CENTER', 'FIRST VALLEY BANK', '0', '4455667788', 'NO', 'Payroll account', '0')),
    (200, 1, -1, '12', pg_temp.dd_hex('121000358', 12),
     concat_ws(chr(30), '987654321', 'SUNSHINE LEARNING CENTER', 'VALLEY RESERVE BANK', '0', '99001122', 'NO', 'Company id still missing a digit', '0')),
    (200, 2, -1, '101', pg_temp.dd_hex('011000028', 101),
     concat_ws(chr(30), '000123456789', 'MARIA L LOPEZ', 'STATE STREET BANK', '5595550110', 'E1001', '0')),
    (200, 2, -1, '102', pg_temp.dd_hex('026009593', 102),
     concat_ws(chr(30), '987654321', 'JAMES T CARTER', 'BANK OF AMERICA', '5595550120', 'E1002', '1')),
    (200, 2, -1, '104', pg_temp.dd_hex('322271627', 104),
     concat_ws(chr(30), '55512-0034', 'TOM NGUYEN', 'CHASE BANK', '5595550140', 'E1004', '0')),
    (200, 2, -1, '105', pg_temp.dd_hex('111000025', 105),
     concat_ws(chr(30), '7788990011', 'LINDA R PARK', 'FEDERAL RESERVE DALLAS', '', 'E1005', '0')),
    (200, 3, -1, 'Batch_1234567890', '4', ' '),
    (200, 3, -1, '11NextCheckNumber', '5003', ' '),
    (200, 3, -1, 'Folder', '/tmp', ' ');
