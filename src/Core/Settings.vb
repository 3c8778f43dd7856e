Namespace Core.Folder.Setting.XMLNodeNAme
    ''' <summary>The keys of the settings that the main window and Options keep.</summary>
    Public Class MainForm
        Public Const ThumbnailSize As String = "ThumbnailSize"
        Public Const View As String = "View"
        Public Const Renderer As String = "Renderer"
        Public Shared ReadOnly CurrentImage As String = MessageResources.GetString(3830)
        Public Const SortOrder As String = "SortOrder"
        Public Const AllowDuplicateFiles As String = "AllowDuplicateFiles"
        Public Const AddBingImages As String = "AddBingImages"
    End Class
End Namespace

Namespace Core
Partial Module LockScreenHelper
    ''' <summary>
    ''' The program's settings, kept in Settings.xml in the user's local application data.
    ''' </summary>
    Partial Public Class ImageSetter
        Private Shared ReadOnly Property SettingsFile As String
            Get
                Return IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Lock Screen Changer", "Settings.xml")
            End Get
        End Property

        Private Shared Function LoadSettings() As XElement
            Return If(IO.File.Exists(SettingsFile), XElement.Load(SettingsFile), <Settings/>)
        End Function

        Private Shared Sub SaveSettings(xmlSettings As XElement)
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(SettingsFile))
            xmlSettings.Save(SettingsFile)
        End Sub

        ''' <summary>The value saved under the key; empty when none was saved.</summary>
        Default Public Property Item(strKey As String) As String
            Get
                Return If(LoadSettings().<Setting>.FirstOrDefault(Function(x) x.@Name = strKey)?.Value, "")
            End Get
            Set(value As String)
                Dim xmlSettings As XElement = LoadSettings()
                xmlSettings.<Setting>.Where(Function(x) x.@Name = strKey).Remove()
                xmlSettings.Add(<Setting Name=<%= strKey %>><%= value %></Setting>)
                SaveSettings(xmlSettings)
            End Set
        End Property

        ''' <summary>
        ''' The saved picture list. Set with blnAddToSaved False, it replaces the list; with True (a hidden start,
        ''' whose browser holds only the pictures just added) it adds those not saved yet.
        ''' </summary>
        Public Property lPhotoList(blnAddToSaved As Boolean) As ArrayList
            Get
                Return New ArrayList(LoadSettings().<Photo>.Select(Function(x) x.Value).ToArray())
            End Get
            Set(value As ArrayList)
                Dim xmlSettings As XElement = LoadSettings()
                If Not blnAddToSaved Then xmlSettings.<Photo>.Remove()
                For Each strPhoto As String In value
                    If Not blnAddToSaved OrElse Not xmlSettings.<Photo>.Any(Function(x) x.Value = strPhoto) Then xmlSettings.Add(<Photo><%= strPhoto %></Photo>)
                Next
                SaveSettings(xmlSettings)
            End Set
        End Property

        Public Property AutoRun As Boolean
            Get
                Return Item(NameOf(AutoRun)) = Boolean.TrueString
            End Get
            Set(value As Boolean)
                Item(NameOf(AutoRun)) = value.ToString()
            End Set
        End Property

        Public Property KeepAtBoot As Boolean
            Get
                Return Item(NameOf(KeepAtBoot)) = Boolean.TrueString
            End Get
            Set(value As Boolean)
                Item(NameOf(KeepAtBoot)) = value.ToString()
            End Set
        End Property

        ''' <summary>The cycle order, Order or Random (Options).</summary>
        Public Property rawSort As String
            Get
                Return Item(Folder.Setting.XMLNodeNAme.MainForm.SortOrder)
            End Get
            Set(value As String)
                Item(Folder.Setting.XMLNodeNAme.MainForm.SortOrder) = value
            End Set
        End Property

        ''' <summary>"True" when the same picture (path) may not be added twice: the opposite of AllowDuplicateFiles.</summary>
        Public Property preventDuplicateDownloads As String
            Get
                Return (Item(Folder.Setting.XMLNodeNAme.MainForm.AllowDuplicateFiles) = Boolean.FalseString).ToString()
            End Get
            Set(value As String)
                Item(Folder.Setting.XMLNodeNAme.MainForm.AllowDuplicateFiles) = (Not CBool(value)).ToString()
            End Set
        End Property

        ''' <summary>"True" when the start adds the Bing pictures.</summary>
        Public Property addBingImage As String
            Get
                Return Item(Folder.Setting.XMLNodeNAme.MainForm.AddBingImages)
            End Get
            Set(value As String)
                Item(Folder.Setting.XMLNodeNAme.MainForm.AddBingImages) = value
            End Set
        End Property

        ''' <summary>The current lock screen picture, or Nothing when none was set.</summary>
        Public Function GetLockScreenImage() As Image
            Dim uriImage As Uri = Windows.System.UserProfile.LockScreen.OriginalImageFile
            If uriImage Is Nothing Then Return Nothing
            Using fs As New IO.FileStream(uriImage.LocalPath, IO.FileMode.Open, IO.FileAccess.Read), img As Image = Image.FromStream(fs)
                Return New Bitmap(img)
            End Using
        End Function
    End Class
End Module
End Namespace
