Imports System.IO
Imports System.Xml

''' <summary>
''' The program's info window and its licence check. A module (temp70, certcal, istc50, claristar,
''' magic, iss) counts as enabled only when config.dat, beside the other shared files, holds the
''' activation mark that mdiCheckstab.SetModulesConfig writes for it. Licence data beyond that mark
''' (ISO key data, licence changes, admin users) comes from the maker's licence service, which is
''' not reachable from this program: every such request is refused.
''' </summary>
Public Class RabInfo

    ''' <summary>
    ''' An administrator (service technician) known to the licence data.
    ''' </summary>
    Public Class AdminUser
        Public Property UserName As String = ""
        Public Property UserSurname As String = ""
        Public Property Password As String = ""
        Public Property Superuser As Boolean
        Public Property UserNation As String = ""
        Public Property UserFirm As String = ""
        Public Property UserSign As System.Drawing.Image
    End Class

    Private Const CO_MODULES_FILE As String = "config.dat"
    Private Const CO_SETTINGS_FILE As String = "settings.xml"
    Private Const CO_NOSHOWINFO_FILE As String = "noshowinfo.txt"
    ' The start switches the monitor off while this file is there.
    Private Const CO_NOASSISTANCE_FILE As String = "noassistance.txt"
    ' Last i-series 4 firmware version that this program's upgrade package carries.
    Private Const CO_ISERIES4_LASTVERSION As Integer = 400
    Private Const CO_FILTER_POINTS As Integer = 10

    Private Shared ReadOnly pr_modules() As String = {"temp70", "certcal", "istc50", "claristar", "magic", "iss"}
    Private Shared ReadOnly pr_settingsLock As New Object

    Private Shared pr_sendMonitorData As Boolean
    Private Shared pr_issMsgShow As Boolean

    Private pr_showOnStart As Boolean = True

#Region "Properties"

    ''' <summary>
    ''' The monitor upload flag shown and edited by the window.
    ''' </summary>
    Public Shared Property SendMonitorData As Boolean
        Get
            Return pr_sendMonitorData
        End Get
        Set(ByVal value As Boolean)
            pr_sendMonitorData = value
        End Set
    End Property

    Public Shared Property ISSMsgShow As Boolean
        Get
            Return pr_issMsgShow
        End Get
        Set(ByVal value As Boolean)
            pr_issMsgShow = value
        End Set
    End Property

    ''' <summary>
    ''' Whether the window opens when the program starts; noshowinfo.txt holds the choice.
    ''' </summary>
    Public Property ShowOnStart As Boolean
        Get
            Return pr_showOnStart
        End Get
        Set(ByVal value As Boolean)
            pr_showOnStart = value
        End Set
    End Property

#End Region

#Region "Shared functions"

    Private Shared Function prf_sharedFolder() As String
        Return Path.GetDirectoryName(System.Windows.Forms.Application.CommonAppDataPath)
    End Function

    ''' <summary>
    ''' The activation mark of a module, as SetModulesConfig writes it into config.dat.
    ''' </summary>
    Private Shared Function prf_moduleMark(ByVal pModule As String) As String
        Dim lMd5 As System.Security.Cryptography.MD5 = System.Security.Cryptography.MD5.Create
        Dim lData As Byte() = lMd5.ComputeHash(System.Text.Encoding.Unicode.GetBytes(pModule & "attivabile"))
        Dim lMark As String = System.Text.Encoding.Unicode.GetString(lData)
        ' File.WriteAllText stores UTF-8, so the mark is compared as it reads back from the file.
        Return System.Text.Encoding.UTF8.GetString(System.Text.Encoding.UTF8.GetBytes(lMark))
    End Function

    ''' <summary>
    ''' The maker's licence service. It is not reachable from this program, so every request is
    ''' refused.
    ''' </summary>
    Private Shared Function prf_licenceService(ByVal pRequest As String, ByRef poutMsg As String) As Boolean
        poutMsg = "License service not available (" & pRequest & ")"
        Return False
    End Function

    Public Shared Function IsModuleEnabled(ByVal pModule As String) As Boolean
        Dim lFile As String

        Try
            lFile = Path.Combine(prf_sharedFolder(), CO_MODULES_FILE)
            If Not File.Exists(lFile) Then Return False
            Return File.ReadAllText(lFile).Contains(prf_moduleMark(pModule.ToLower))
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The module check with its licence data (ISO key content: update and source lines, files,
    ''' drive, attachments). Without the module's mark, or without the data from the licence
    ''' service, it returns False with every output cleared.
    ''' </summary>
    Public Shared Function IsModuleEnabled(ByVal pModule As String, ByRef poutDays As Short, ByVal pKey As String,
                                           ByRef poutUpdate() As String, ByRef poutSource() As String,
                                           ByRef poutFile As String, ByRef poutDrive As String, ByRef poutAttached() As String,
                                           ByRef poutFlag As Boolean, ByRef poutMsg As String) As Boolean
        poutDays = 0
        poutUpdate = Nothing
        poutSource = Nothing
        poutFile = ""
        poutDrive = ""
        poutAttached = Nothing
        poutFlag = False
        poutMsg = ""

        If Not IsModuleEnabled(pModule) Then
            poutMsg = "Module " & pModule & " not enabled"
            Return False
        End If

        Return prf_licenceService("module " & pModule & " " & pKey, poutMsg)
    End Function

    Public Shared Function ChangeLicense(ByVal pFile As String, ByVal pModule As String, ByVal pKey As String,
                                         ByVal pSource() As String, ByVal pUpdate() As String, ByVal pAttached() As String) As Integer
        Dim lMsg As String = ""

        ' A refused request gives licence id 0, which the callers treat as a failure.
        prf_licenceService("change " & pModule & " " & pKey, lMsg)
        Return 0
    End Function

    Public Shared Function ChangeLicenseStatus(ByVal pLicenseId As Integer, ByVal pStatus As String) As Boolean
        Dim lMsg As String = ""

        Return prf_licenceService("status " & pLicenseId & " " & pStatus, lMsg)
    End Function

    Public Shared Function SendLicenseFile(ByVal pLicenseId As Integer, ByVal pType As String, ByVal pFile As String) As Boolean
        Dim lMsg As String = ""

        Return prf_licenceService("file " & pLicenseId & " " & pType, lMsg)
    End Function

    ''' <summary>
    ''' True when the licence service answers.
    ''' </summary>
    Public Shared Function CheckService() As Boolean
        Dim lMsg As String = ""

        Return prf_licenceService("check", lMsg)
    End Function

    ''' <summary>
    ''' The administrator whose password is pPwd, from the licence data; Nothing when there is none.
    ''' </summary>
    Public Shared Function GetAdminUser(ByVal pPwd As String) As AdminUser
        Dim lMsg As String = ""

        If pPwd Is Nothing OrElse pPwd = "" Then Return Nothing
        prf_licenceService("admin", lMsg)
        Return Nothing
    End Function

    Public Shared Function GetISeries4LastVersion() As Integer
        Return CO_ISERIES4_LASTVERSION
    End Function

    Public Shared Function GetFilterPointsCount() As Integer
        Dim lFound As Boolean
        Dim lValue As String = GetSetting("FilterPointsCount", lFound)

        If lFound AndAlso IsNumeric(lValue) Then Return CInt(lValue)
        Return CO_FILTER_POINTS
    End Function

    Public Shared Function GetExportPath() As String
        Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), "ValdaVo", "Export")
    End Function

    Public Shared Function GetModulePath(ByVal pModule As String, ByVal pCreate As Boolean) As String
        Dim lPath As String = Path.Combine(prf_sharedFolder(), pModule)

        If pCreate AndAlso Not Directory.Exists(lPath) Then Directory.CreateDirectory(lPath)
        Return lPath
    End Function

    ''' <summary>
    ''' The two-letter language of the user interface; any language the program does not offer is
    ''' English.
    ''' </summary>
    Public Shared Function GetLanguage() As String
        Dim lLang As String = System.Threading.Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName

        Select Case lLang
            Case "fr", "de", "es", "pt", "it"
                Return lLang
            Case Else
                Return "en"
        End Select
    End Function

    ''' <summary>
    ''' The monitor server's address. The setting IPServer points it elsewhere; by default it is
    ''' this machine.
    ''' </summary>
    Public Shared Function GetIPServer() As String
        Dim lFound As Boolean
        Dim lValue As String = GetSetting("IPServer", lFound)

        If lFound AndAlso lValue > "" Then Return lValue
        Return "127.0.0.1"
    End Function

    Public Shared Function GetIPInternalServer() As String
        Dim lFound As Boolean
        Dim lValue As String = GetSetting("IPInternalServer", lFound)

        If lFound AndAlso lValue > "" Then Return lValue
        Return "127.0.0.1"
    End Function

    ''' <summary>
    ''' Reads a value of the program's own settings store (settings.xml in the shared folder, kept
    ''' across versions). pFound is False when the key was never saved.
    ''' </summary>
    Public Shared Function GetSetting(ByVal pKey As String, ByRef pFound As Boolean) As String
        Dim lDoc As XmlDocument
        Dim lNode As XmlNode

        pFound = False
        SyncLock pr_settingsLock
            lDoc = prf_loadSettings()
            For Each lNode In lDoc.DocumentElement.ChildNodes
                If String.Compare(lNode.Attributes("key").Value, pKey, True) = 0 Then
                    pFound = True
                    Return lNode.InnerText
                End If
            Next
        End SyncLock
        Return ""
    End Function

    Public Shared Sub SaveSetting(ByVal pKey As String, ByVal pValue As String)
        Dim lDoc As XmlDocument
        Dim lNode As XmlNode
        Dim lElement As XmlElement

        SyncLock pr_settingsLock
            lDoc = prf_loadSettings()
            lElement = Nothing
            For Each lNode In lDoc.DocumentElement.ChildNodes
                If String.Compare(lNode.Attributes("key").Value, pKey, True) = 0 Then
                    lElement = DirectCast(lNode, XmlElement)
                    Exit For
                End If
            Next
            If lElement Is Nothing Then
                lElement = lDoc.CreateElement("setting")
                lElement.SetAttribute("key", pKey)
                lDoc.DocumentElement.AppendChild(lElement)
            End If
            lElement.InnerText = If(pValue, "")
            lDoc.Save(Path.Combine(prf_sharedFolder(), CO_SETTINGS_FILE))
        End SyncLock
    End Sub

    Private Shared Function prf_loadSettings() As XmlDocument
        Dim lDoc As New XmlDocument
        Dim lFile As String = Path.Combine(prf_sharedFolder(), CO_SETTINGS_FILE)

        If File.Exists(lFile) Then
            Try
                lDoc.Load(lFile)
                If lDoc.DocumentElement IsNot Nothing Then Return lDoc
            Catch ex As XmlException
            End Try
            lDoc = New XmlDocument
        End If
        lDoc.AppendChild(lDoc.CreateElement("settings"))
        Return lDoc
    End Function

#End Region

#Region "Form"

    Private Sub RabInfo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim lItem As ListViewItem

        pbLogo.Image = My.Resources.INFO
        lblProduct.Text = Application.ProductName
        lblVersion.Text = "Version " & Application.ProductVersion
        lvModules.Items.Clear()
        For Each lModule As String In pr_modules
            lItem = lvModules.Items.Add(lModule)
            lItem.SubItems.Add(If(IsModuleEnabled(lModule), "Enabled", "Not licensed"))
        Next
        cbSendMonitorData.Checked = pr_sendMonitorData
        cbShowOnStart.Checked = pr_showOnStart
    End Sub

    ''' <summary>
    ''' Keeps a choice for the next start as a file in the shared folder, there while it is off.
    ''' </summary>
    Private Shared Sub prs_keepChoice(ByVal pFileName As String, ByVal pOn As Boolean)
        Dim lFile As String = Path.Combine(prf_sharedFolder(), pFileName)

        Try
            If pOn Then
                If File.Exists(lFile) Then File.Delete(lFile)
            ElseIf Not File.Exists(lFile) Then
                File.WriteAllText(lFile, "")
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub RabInfo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        pr_sendMonitorData = cbSendMonitorData.Checked
        pr_showOnStart = cbShowOnStart.Checked
        prs_keepChoice(CO_NOSHOWINFO_FILE, pr_showOnStart)
        prs_keepChoice(CO_NOASSISTANCE_FILE, pr_sendMonitorData)
    End Sub

#End Region

End Class
