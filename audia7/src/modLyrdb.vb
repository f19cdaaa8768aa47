Option Strict On
Option Explicit On

Module modLyrdb
    ''' <summary>
    ''' Search types sent to the service.
    ''' </summary>
    Public Const LYRDB_TRACKNAME As String = "trackname"
    Public Const LYRDB_ARTIST As String = "artist"
    Public Const LYRDB_MATCH As String = "match"
    Public Const LYRDB_MATCH_FLEX As String = "fullt"

    ''' <summary>
    ''' Language codes; "--" marks an unknown language.
    ''' </summary>
    Public Const LYRDB_ENGLISH As String = "en"           '// English
    Public Const LYRDB_SPANISH As String = "es"           '// Spanish (Español)
    Public Const LYRDB_FRENCH As String = "fr"            '// French (Français)
    Public Const LYRDB_GERMAN As String = "de"            '// German (Deutsch)
    Public Const LYRDB_ITALIAN As String = "it"           '// Italian (Italiano)
    Public Const LYRDB_PORTUGUESE As String = "pt"        '// Portuguese (Português)
    Public Const LYRDB_RUSSIAN As String = "ru"           '// Russian (Русский язык)
    Public Const LYRDB_UNKNOWN As String = "--"           '// Unkown
End Module
