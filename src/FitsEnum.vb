''' <summary>
''' Enumerations for database engines, form editing modes and field data categories.
''' </summary>
Public Enum DBType
	MSSQL = 1
	Access = 2
	Postgres = 3
	SQLite = 4
	Oracle = 5
	Unknow = 0
End Enum

Public Enum FormMode
	AddNew = 0
	Update = 1
	Delete = 2
	Browse = 3
	Print = 4
	Init = 5
End Enum

Public Enum FitsDataType
	Text = 0
	Numeric
	DateTime
	Unknown
End Enum
