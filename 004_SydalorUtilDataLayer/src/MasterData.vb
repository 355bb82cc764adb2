''' <summary>
''' Holds a read-only copy of one database access record: the constructor copies each value from a
''' VIEWDataBaseAdgangNy object into private fields, and properties without setters expose them.
''' Later changes to the source object do not reach this one. The data source, catalog and password
''' have no property of their own; sqlConnect combines them with the user name into a SQL Server
''' connection string.
''' </summary>
Public Class MasterData

	Private _databaseID As Long
	Private _klientHash As String
	Private _databaseNavn As String
	Private _masterIP As String
	Private _portnr As String
	Private _bruger As String
	Private initCatalog As String
	Private adgangskode As String
	Private source As String
	Private _initialKey As String
	Private _masterType As String
	Private _inUse As Boolean
	Private _hasData As Boolean

	Public Sub New(ByRef vDb As VIEWDataBaseAdgangNy)
		Me._databaseID = vDb.databaseID
		Me._klientHash = vDb.KlientHash
		Me._databaseNavn = vDb.DatabaseNavn
		Me._masterIP = vDb.SBS_MASTER_IP
		Me._portnr = vDb.SBS_PORTNR
		Me._bruger = vDb.DB_BRUGERNAVN
		Me.initCatalog = vDb.DB_INITIALCATALOG
		Me.adgangskode = vDb.DB_ADGANGSKODE
		Me.source = vDb.DB_DATASOURCE
		Me._initialKey = vDb.InitialKey
		Me._masterType = vDb.MasterType
		Me._inUse = vDb.inUse
		Me._hasData = vDb.hasData
	End Sub

	Public ReadOnly Property databaseID() As Long
		Get
			Return Me._databaseID
		End Get
	End Property
	Public ReadOnly Property klientHash() As String
		Get
			Return Me._klientHash
		End Get
	End Property

	Public ReadOnly Property databaseNavn() As String
		Get
			Return Me._databaseNavn
		End Get
	End Property

	Public ReadOnly Property masterIP() As String
		Get
			Return Me._masterIP
		End Get
	End Property

	Public ReadOnly Property portnr() As String
		Get
			Return Me._portnr
		End Get
	End Property

	Public ReadOnly Property bruger() As String
		Get
			Return _bruger
		End Get
	End Property

	Public ReadOnly Property initialKey() As String
		Get
			Return Me._initialKey
		End Get
	End Property

	Public ReadOnly Property masterType() As String
		Get
			Return Me._masterType
		End Get
	End Property

	Public ReadOnly Property inUse() As Boolean
		Get
			Return Me._inUse
		End Get
	End Property

	Public ReadOnly Property hasData() As Boolean
		Get
			Return Me._hasData
		End Get
	End Property

	Public ReadOnly Property sqlConnect() As String
		Get
			' Only source, initCatalog, bruger and adgangskode go into the string; masterIP and
			' portnr are not used. With source S, catalog C, user U and password P the result is
			' "data source=S;initial catalog=C;user id=U;password=P;packet size=16384;persist
			' security info=False", with each value inserted exactly as stored.
			Return "data source=" & Me.source & ";initial catalog=" & Me.initCatalog & ";user id=" & Me.bruger & ";password=" & Me.adgangskode & ";packet size=16384;persist security info=False"
		End Get
	End Property

End Class
