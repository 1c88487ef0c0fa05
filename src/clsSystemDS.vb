''' <summary>
''' Keeps the three folder paths in the application settings usable. Any path that no longer exists
''' is pointed back at its default under the user's Documents\Device Suite folder, and a doubled
''' backslash after a drive colon is collapsed; settings are saved only when something changed.
''' </summary>
Public Class clsSystemDS

    Public Sub GetUpdates()

    End Sub

    Public Sub CheckFolders()
        Dim MakeChange As Boolean

        MakeChange = False
        ' Only the setting changes here; the default folder itself is not created.
        If IO.Directory.Exists(My.Settings.ProjectFilePath) = False Then
            My.Settings.ProjectFilePath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Device Suite\Projects"
            MakeChange = True
        End If
        If IO.Directory.Exists(My.Settings.LibraryFilePath) = False Then
            My.Settings.LibraryFilePath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Device Suite\Drivers"
            MakeChange = True
        End If
        If IO.Directory.Exists(My.Settings.FirmwareFilePath) = False Then
            My.Settings.FirmwareFilePath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Device Suite\Firmware"
            MakeChange = True
        End If
        ' This check runs after the existence checks, so a path that exists but contains ":\\" is
        ' still rewritten: "C:\\Work" becomes "C:\Work".
        If InStr(My.Settings.ProjectFilePath, ":\\") Then ' caused by a bug since fixed
            My.Settings.ProjectFilePath = My.Settings.ProjectFilePath.Replace(":\\", ":\")
            MakeChange = True
        End If
        If InStr(My.Settings.LibraryFilePath, ":\\") Then '  caused by a bug since fixed
            My.Settings.LibraryFilePath = My.Settings.LibraryFilePath.Replace(":\\", ":\")
            MakeChange = True
        End If
        If InStr(My.Settings.FirmwareFilePath, ":\\") Then '  caused by a bug since fixed
            My.Settings.FirmwareFilePath = My.Settings.FirmwareFilePath.Replace(":\\", ":\")
            MakeChange = True
        End If
        If MakeChange Then
            My.Settings.Save()
        End If
    End Sub

End Class
