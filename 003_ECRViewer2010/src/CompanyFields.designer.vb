Public Enum CompanyFields
	CompanyName
	CompanyID
	CompanyDatabaseName
	CompanyUserDefined1
	CompanyUserDefined2
	CompanyPhone1
	CompanyPhone2
	CompanyPhone3
	CompanyFax
	CompanyAddress1
	CompanyAddress2
	CompanyAddress3
	CompanyCity
	CompanyState
	CompanyZip
End Enum
