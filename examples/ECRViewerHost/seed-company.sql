-- database: company
-- ECRViewerHost's data in the company database: the invoice's report setup (TWO04905), the SMTP
-- setup (TWO04900, pointing at the SMTP sink), the e-mail template (SY04901), the document
-- (SOP10100) and its salesperson (RM00301, SY01200). Edit or add rows to try your own.
INSERT INTO TWO04905 (EmailDictionaryID, EmailCardID, RPRTNAME, Default_Report, DSCRIPTN, Email_Document, EmailDocumentFormat,
    EmailMessageID, Auto_Send_Email, Crystal_Report_Type, Crystal_Source_File, Crystal_Destination_File)
VALUES (1, 'AARONFIT0001', 'SOPINVOICE', 1, 'Sales invoice', 1, 4, 'SOPINVOICE', 1, 1, 'reports/SOPInvoice.rpt', '')
GO
INSERT INTO TWO04900 (SETUPKEY, CB_UseSMTP, SMTP_eMailAddress, SMTP_EnableSSL, SMTP_PortID, SMTP_ServerID, SMTP_UserID, RG_eInvoiceBilling)
VALUES (1, 1, 'billing@fabrikam.example', 0, '2525', '127.0.0.1', '', 0)
GO
INSERT INTO SY04901 (EmailMessageID, EmailDictionaryID, EmailSeriesID, EmailDocumentID, EmailMessageDesc, EmailMessageSubject,
    EmailMessageFrom, EmailReplyToAddress, EmailMessageBody)
VALUES ('SOPINVOICE', 1, 1, 7, 'Invoice mail', 'Invoice {%Document Number%} for {%Customer Name%}', 'billing@fabrikam.example',
    'billing@fabrikam.example',
    '<p>Dear {%Customer Name%},</p><p>please find invoice {%Document Number%} of {%Document Date%} attached.</p><p>[%Salesperson Name%], phone [%Salesperson Phone%], [%Salesperson Email%]</p>')
GO
INSERT INTO SOP10100 (SOPTYPE, SOPNUMBE, CUSTNMBR, CUSTNAME, DOCDATE, SLPRSNID, DOCAMNT)
VALUES (3, 'STDINV2001', 'AARONFIT0001', 'Aaron Fitz Electrical', '2027-04-12', 'ERIN J.', 1234.50)
GO
INSERT INTO RM00301 (SLPRSNID, SLPRSNFN, SPRSNSLN, PHONE1, FAX)
VALUES ('ERIN J.', 'Erin', 'Jackson', '425 555 0100', '425 555 0199')
GO
INSERT INTO SY01200 (Master_Type, Master_ID, ADRSCODE, EmailToAddress)
VALUES ('SLP', 'ERIN J.', '', 'erin.jackson@fabrikam.example')
GO
