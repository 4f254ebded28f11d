' Keeps the program's settings in shared public fields, loads and saves them in an INI file
' through the Win32 profile-string API, and fetches a query result as an HtmlDocument. ReadINI
' fills Indirizzo, Parametri and the window position, with built-in defaults. doRefresh joins
' Indirizzo and Parametri into a URL and passes it to CreateDocument, which downloads the text and
' loads it into a WebBrowser. userFolder must be set before reading or saving, and ReadINI should
' run before doRefresh.
Imports System.Text
Imports System.Runtime.InteropServices
Imports System.Net

Public Module Subs


    'dichiarazione API di sistema
    Private Declare Auto Function GetPrivateProfileString Lib "kernel32" _
   (ByVal lpAppName As String, _
    ByVal lpKeyName As String, _
    ByVal lpDefault As String, _
    ByVal lpReturnedString As System.Text.StringBuilder, _
    ByVal nSize As Integer, _
    ByVal lpFileName As String) _
            As Integer

    Private Declare Auto Function WritePrivateProfileString Lib "kernel32.dll" _
   (ByVal lpAppName As String, _
    ByVal lpKeyName As String, _
    ByVal lpString As String, _
    ByVal lpFileName As String) _
           As Integer

    Public Const MAX_REFRESH As Integer = 120
    ''' <summary>
    ''' The INI path is userFolder + INI_FILE with no separator added, so userFolder must end with a
    ''' path separator.
    ''' </summary>
    Public INI_FILE As String = "terremoti.ini"
    Public userFolder As String
    Public Porta As Integer = 80
    Public Minuti As Integer = 0
    Public Indirizzo As String
    Public Parametri As String
    Public wTop As Integer
    Public wLeft As Integer
    ''' <summary>
    ''' Holds the document from the last successful doRefresh; a failed refresh leaves it unchanged.
    ''' </summary>
    Public result As HtmlDocument

    Public Function getIniString(ByVal lpSection As String, ByVal lpKeyName As String, _
        ByVal lpDefault As String, ByVal lpFileName As String) As String
        Dim rc As Integer
        ' The capacity is passed as nSize, so the API truncates any longer value to fit the
        ' buffer.
        Dim sTemp As New System.Text.StringBuilder(500) ' conterrà il valore 
        rc = GetPrivateProfileString(lpSection, lpKeyName, _
                            lpDefault, sTemp, sTemp.Capacity, _
                            lpFileName)
        ' rc is the number of characters copied, so it is zero only for an empty result; e.g. a
        ' line "Top=" gives rc 0 and the caller's default is returned.
        If rc <> 0 Then
            getIniString = sTemp.ToString
        Else
            getIniString = lpDefault
        End If
    End Function

    Public Function setIniString(ByVal lpSection As String, ByVal lpKeyName As String, ByVal lpValue As String, _
        ByVal lpFileName As String) As Boolean
        Dim rc As Integer
        rc = WritePrivateProfileString(lpSection, lpKeyName, lpValue, lpFileName)
        ' WritePrivateProfileString returns zero when the write fails.
        If rc = 0 Then
            setIniString = False
            Exit Function
        End If
        setIniString = True
    End Function

    Public Sub SaveINI(ByVal iniFile As String)
        ' These section and key names match those in ReadINI, so saved values are read back on the
        ' next start.
        Subs.setIniString("Parametri", "Indirizzo", Subs.Indirizzo, userFolder + INI_FILE)
        Subs.setIniString("Parametri", "Parametri", Subs.Parametri, userFolder + INI_FILE)
        Subs.setIniString("Window", "Top", CStr(Subs.wTop), userFolder + INI_FILE)
        Subs.setIniString("Window", "Left", CStr(Subs.wLeft), userFolder + INI_FILE)
    End Sub

    Public Sub ReadINI(ByVal iniFile As String)
        '
        'Settori parametri
        '
        Subs.Indirizzo = getIniString("Parametri", "Indirizzo", "http://webservices.ingv.it/fdsnws/event/1/query", _
                userFolder + INI_FILE)
        Subs.Parametri = getIniString("Parametri", "Parametri", "minmag=2&maxmag=10&mindepth=-10&maxdepth=1000&minlat=-90&maxlat=90&minlon=-180&maxlon=180&minversion=100&format=text&limit=1", _
                userFolder + INI_FILE)
        ' Val reads the leading number and gives 0 for text with no leading number; e.g. "120px"
        ' gives 120 and "abc" gives 0.
        Subs.wTop = CInt(Val(getIniString("Window", "Top", "0", _
                userFolder + INI_FILE)))
        Subs.wLeft = CInt(Val(getIniString("Window", "Left", "0", _
                userFolder + INI_FILE)))
    End Sub

    Public Function CreateDocument(ByVal url As String) As HtmlDocument
        Dim myContent As String
        ' WebBrowser is a Windows Forms control, so this must run on an STA thread. The browser
        ' of the last document is kept, and disposed once the next page has come.
        Static myBrowser As WebBrowser
        Using myWebClient As New WebClient
            myContent = myWebClient.DownloadString(url)
        End Using
        If myBrowser IsNot Nothing Then myBrowser.Dispose()
        myBrowser = New WebBrowser
        myBrowser.ScriptErrorsSuppressed = True
        myBrowser.Navigate("about:blank")
        ' The downloaded text is written into the blank page, so it can be queried as an
        ' HtmlDocument without a second request.
        myBrowser.Document.Write(myContent)
        Return myBrowser.Document
    End Function

    Public Function getElement(ByVal myDoc As HtmlDocument, ByVal elementId As String) As String
        Return myDoc.GetElementById(elementId).GetAttribute("value")
    End Function

    Public Function doRefresh() As Boolean
        Dim indirizzoCompleto As String
        ' With the defaults this gives ".../fdsnws/event/1/query?minmag=2&...&limit=1", so
        ' Parametri must not begin with "?".
        indirizzoCompleto = Indirizzo + "?" + Parametri
        ' A network or service error keeps the last document and gives False.
        Try
            result = Subs.CreateDocument(indirizzoCompleto)
        Catch
            Return False
        End Try
        Return True
    End Function

End Module
