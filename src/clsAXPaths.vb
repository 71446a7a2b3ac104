' The root folders shown in PropertyGrid1; each one is kept in its own setting.
Public Class clsAXPaths
    ''' <summary>
    ''' Each property reads and writes its own setting at every access, with no copy held here, so
    ''' an edit in the grid lands in My.Settings at once and a setting changed elsewhere shows at
    ''' the next read.
    ''' </summary>
    Property AXPath1 As String
        Get
            Return My.Settings.CommonFolderPath
        End Get
        Set(ByVal value As String)
            My.Settings.CommonFolderPath = value
        End Set
    End Property
    ''' <summary>
    ''' AXPath1 maps to CommonFolderPath, which has no number; AXPath2 to AXPath5 map to the
    ''' settings ending in 2 to 5.
    ''' </summary>
    Property AXPath2 As String
        Get
            Return My.Settings.CommonFolderPath2
        End Get
        Set(ByVal value As String)
            My.Settings.CommonFolderPath2 = value
        End Set
    End Property
    Property AXPath3 As String
        Get
            Return My.Settings.CommonFolderPath3
        End Get
        Set(ByVal value As String)
            My.Settings.CommonFolderPath3 = value
        End Set
    End Property
    Property AXPath4 As String
        Get
            Return My.Settings.CommonFolderPath4
        End Get
        Set(ByVal value As String)
            My.Settings.CommonFolderPath4 = value
        End Set
    End Property
    Property AXPath5 As String
        Get
            Return My.Settings.CommonFolderPath5
        End Get
        Set(ByVal value As String)
            My.Settings.CommonFolderPath5 = value
        End Set
    End Property
End Class
