Namespace LockScreenChanger
    ''' <summary>The texts and values that frmMain shows and uses.</summary>
    Public Class Import
        ' Columns of the Details view
        Public Const STR_ColumnName As String = "Name"
        ''' <summary>
        ''' Const values are copied into the code that uses them at compile time, so a changed text
        ''' takes effect only once that code is rebuilt.
        ''' </summary>
        Public Const STR_ColumnPath As String = "Path"
        Public Const STR_ColumnFileName As String = "File name"
        Public Const STR_ColumnFileType As String = "File type"

        ' Thumbnail sizes in pixels
        Public Const STR_ThumbnailSize32 As String = "32"
        ''' <summary>
        ''' Sizes are kept as strings, so a caller that needs the pixel count parses one: "96" gives
        ''' 96.
        ''' </summary>
        Public Const STR_ThumbnailSize48 As String = "48"
        Public Const STR_ThumbnailSize64 As String = "64"
        Public Const STR_ThumbnailSize96 As String = "96"
        Public Const STR_ThumbnailSize128 As String = "128"
        Public Const STR_ThumbnailSize256 As String = "256"

        ' Views
        Public Const STR_ThumbnailsView As String = "Thumbnails"
        Public Const STR_DetailsView As String = "Details"
        Public Const STR_GalleryView As String = "Gallery"
        Public Const STR_PaneView As String = "Pane"

        ' Status bar and tooltip
        Public Const STR_Path As String = "Path: "
        Public Const STR_TotalFiles As String = "Total files: "
        Public Const STR_NoSelectedPicture As String = "No picture selected"
        Public Const STR_CurrentLockScreen As String = "Current lock screen"

        ' Messages
        Public Const STR_MsgAutomaticallyStopped As String = "The lock screen picture will no longer change at logon."
        Public Const STR_MsgHaveNotFoundBingFolder As String = "The Microsoft Bing Wallpaper folder was not found."
        Public Const STR_MsgDeleteSelectedFiles As String = "The selected files will be deleted from the disk. Continue?"

        ' Files and folders
        Public Const STR_FilterBrowseFile As String = "Pictures|*.jpg;*.jpeg;*.png;*.bmp;*.gif;*.tif;*.tiff;*.JPG;*.JPEG;*.PNG;*.BMP;*.GIF;*.TIF;*.TIFF|All files|*.*"
        ''' <summary>
        ''' A single asterisk matches every file name, unlike the Pictures filter above, which lists
        ''' each extension in both lower and upper case.
        ''' </summary>
        Public Const STR_FilterBrowseFilePattern As String = "*"
        ''' <summary>
        ''' The seven extensions keep their leading dot, the form Path.GetExtension returns, and
        ''' match the lowercase patterns of the Pictures filter.
        ''' </summary>
        Public Const STR_ImageExtension1 As String = ".jpg"
        Public Const STR_ImageExtension2 As String = ".jpeg"
        Public Const STR_ImageExtension3 As String = ".png"
        Public Const STR_ImageExtension4 As String = ".bmp"
        Public Const STR_ImageExtension5 As String = ".gif"
        Public Const STR_ImageExtension6 As String = ".tif"
        Public Const STR_ImageExtension7 As String = ".tiff"
        ''' <summary>
        ''' The leading backslash lets this be joined to a base folder by plain concatenation;
        ''' Path.Combine would treat it as rooted and drop the base.
        ''' </summary>
        Public Const STR_FolderPath As String = "\Web\Screen"
        Public Const STR_PathSeparator As String = "\"
        Public Const STR_BingFolder As String = "\Microsoft\BingWallpaperApp"
        Public Const STR_BingPackageFolder As String = "\Microsoft\BingWallpaperApp"
        ''' <summary>
        ''' The trailing asterisk makes this a wildcard pattern that matches any name starting with
        ''' WPImages.
        ''' </summary>
        Public Const STR_formatBingFolderName As String = "WPImages*"
    End Class
End Namespace
