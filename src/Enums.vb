Public Enum SQLVersion
    MSDE
    SQL2000
    SQL2000SP4
    SQL2005
    SQL2008
    SQL2012
    SQL2014
    ' The install commands for SQL Server 2005's setup are read under this name. Last, so that
    ' the values after it stay their own.
    SQL2008R2 = SQL2005
End Enum

Public Enum VersionWindow
    Other
    VistaAnd7
    Win8x86
    Win8x64
    Win81x86
    Win81x64
    Win10x86
    Win10x64
End Enum

Public Enum DownloadEnum
    SQL
    Studio
    Dotnet
End Enum
