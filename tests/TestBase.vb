Imports System.Reflection
Imports LockScreenChanger

''' <summary>
''' Each test gets its own local application data (settings, lock screen stand-in, logon tasks) and pictures.
''' frmMain is never shown: its Load ends at the licence check, so tests start where the checks end.
''' </summary>
Public MustInherit Class TestBase
    Protected ReadOnly DataFolder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
    Friend ReadOnly Settings As Core.LockScreenHelper.ImageSetter

    Protected Sub New()
        IO.Directory.CreateDirectory(DataFolder)
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", DataFolder)
        Core.AppStartup.StartHidden = False
        Settings = New Core.LockScreenHelper.ImageSetter
    End Sub

    ''' <summary>Writes a small picture, of its own colour, and returns its path.</summary>
    Protected Function Picture(strRelativePath As String) As String
        Dim strPath As String = IO.Path.Combine(DataFolder, "pictures", strRelativePath)
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(strPath))
        Using bmp As New Bitmap(40, 30)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.FromArgb(strPath.GetHashCode() Or &HFF000000))
            End Using
            bmp.Save(strPath, Imaging.ImageFormat.Png)
        End Using
        Return strPath
    End Function

    Protected Shared Function CallMember(target As Object, strName As String, ParamArray args As Object()) As Object
        Return target.GetType().GetMethod(strName, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(target, args)
    End Function

    Protected Shared Function Field(target As Object, strName As String) As Object
        Return target.GetType().GetField(strName, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(target)
    End Function

    ''' <summary>
    ''' The part of frmMain_Load that follows the start's checks, as frmMain_Load runs it; returns the form.
    ''' </summary>
    Protected Function StartBehindChecks() As frmMain
        Dim frm As New frmMain
        Dim blnHidden As Boolean = Core.AppStartup.StartHidden
        CallMember(frm, "FixBarHeight")
        If Not blnHidden Then CallMember(frm, "PopulateViewOptions")
        CallMember(frm, "RestoreSettings", blnHidden)
        If Not blnHidden Then
            If frm.ImageBrowser.Items.Count > 0 Then
                Try
                    frm.ImageBrowser.Items.Item(CInt(Field(frm, "_lastSelectedIndex"))).Selected = True
                Catch
                End Try
            Else
                CallMember(frm, "UpdateControlStates")
            End If
            If CBool(Field(frm, "_addBingImages")) Then CallMember(frm, "OnAddBingImagesClick", Nothing, Nothing)
        Else
            CType(CallMember(frm, "RunStateUpdateAsync", True), Task).Wait()
            If CBool(Field(frm, "_addBingImages")) Then CallMember(frm, "OnAddBingImagesClick", Nothing, Nothing)
            frm.Close()
        End If
        frm.GetType().GetField("_persistSettings", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(frm, True)
        Return frm
    End Function

    ''' <summary>
    ''' Lets answer() deal with the next modal dialog (a message box or a file dialog) as a person would, and
    ''' returns a list that holds that dialog once it was answered.
    ''' </summary>
    Protected Shared Function OnNextDialog(answer As Action(Of Form)) As List(Of Form)
        Dim seen As New List(Of Form)
        Dim tmr As New Timer With {.Interval = 200}
        AddHandler tmr.Tick, Sub()
                                 Dim dlg As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal)
                                 If dlg Is Nothing Then Return
                                 tmr.Stop()
                                 seen.Add(dlg)
                                 answer(dlg)
                             End Sub
        tmr.Start()
        Return seen
    End Function

    Protected Shared Function Answer(result As DialogResult) As List(Of Form)
        Return OnNextDialog(Sub(dlg) dlg.DialogResult = result)
    End Function

    ''' <summary>Types the files' names into the next file dialog and presses Open.</summary>
    Protected Shared Function ChooseFiles(ParamArray strFiles As String()) As List(Of Form)
        Return OnNextDialog(Sub(dlg)
                                dlg.Controls.OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = String.Join(" ", strFiles.Select(Function(f) """" & f & """"))
                                PressButton(dlg, "Open")
                            End Sub)
    End Function

    ''' <summary>Whether the program shows the control; frmMain itself is never shown (Mono's own field).</summary>
    Protected Shared Function Shown(ctl As Control) As Boolean
        Return CBool(GetType(Control).GetField("is_visible", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(ctl))
    End Function

    Protected Shared Sub PressButton(dlg As Form, strText As String)
        dlg.Controls.OfType(Of Button)().First(Function(b) b.Text = strText).PerformClick()
    End Sub

    ''' <summary>The saved picture list, as full paths.</summary>
    Protected Function SavedList() As String()
        Return Settings.lPhotoList(False).Cast(Of String)().Select(Function(f) IO.Path.GetFullPath(f.Replace("\"c, "/"c))).ToArray()
    End Function

    Protected Shared Function Names(frm As LockScreenChanger.frmMain) As String()
        Return frm.ImageBrowser.Items.Select(Function(i) i.Text).ToArray()
    End Function
End Class
