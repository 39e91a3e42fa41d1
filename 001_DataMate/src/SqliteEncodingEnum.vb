''' <summary>
''' Picks the text encoding, UTF-8 or UTF-16, used when building a SQLite connection string.
''' </summary>
Friend Enum SqliteEncodingEnum
	Utf8
	Utf16
End Enum
