''' <summary>
''' Pairs display text with two strings, Tag and Lang. A list control shows the display text through
''' ToString, while Launch reads Tag and Lang as the menu and language file names under the board
''' folder. The parameterless constructor sets Value and Tag to empty strings but leaves Lang as
''' Nothing until it is assigned.
''' </summary>
Public Class ListItem
    Private mValue As String
    Private mTag As String
    Private mLang As String

    Sub New(ByVal strValue As String, Optional ByVal Tag As String = "", Optional ByVal Lang As String = "")
        mValue = strValue
        mTag = Tag
        mLang = Lang
    End Sub
    Public Sub New()
        mValue = ""
        mTag = ""
    End Sub

    Public Property Tag() As String
        Get
            Return mTag
        End Get
        Set(ByVal Value As String)
            mTag = Value
        End Set
    End Property
    Public Property Value() As String
        Get
            Return mValue
        End Get
        Set(ByVal Value As String)
            mValue = Value
        End Set
    End Property
    Public Property Lang() As String
        Get
            Return mLang
        End Get
        Set(ByVal Value As String)
            mLang = Value
        End Set
    End Property
    Public Overrides Function ToString() As String
        Return mValue
    End Function
End Class
