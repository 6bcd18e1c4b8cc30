Imports System.IO.Compression

''' <summary>
''' Tests the backup, restore and portable-copy actions of the main window against the fresh
''' per-user data folder that OpenMain sets up. Each test queues its dialog answers with Answer
''' before clicking, and the timer-driven steps answer the dialogs in the order they open. Restore
''' archives are built by MakeArchive in a separate temporary folder. Restore first seeds the live
''' folder with items the archive lacks, so the tests can check that restoring replaces the folder
''' rather than merging into it.
''' </summary>
Public Class DataTests
    Inherits UiTest

    ''' <summary>
    ''' A backup archive made from a data folder holding Projects/1/Screenshots/r.png and, when
    ''' asked, a Legion.db with one project named Restored.
    ''' </summary>
    Private Shared Function MakeArchive(withDatabase As Boolean) As String
        ' The source folder is separate from AppDataFolder, so the archive never picks up what the
        ' open main window has written.
        Dim data As String = NewFolder()
        If withDatabase Then
            ' Call lets the statement begin with New; only this branch puts a database in the
            ' archive.
            Call New Database(data).SaveProject(Project("Restored"))
        End If
        Directory.CreateDirectory(Path.Combine(data, "Projects", "1", "Screenshots"))
        File.WriteAllText(Path.Combine(data, "Projects", "1", "Screenshots", "r.png"), "image")
        Dim archive As String = Path.Combine(NewFolder(), "old.legionbackup")
        ' CreateFromDirectory stores the folder's contents at the archive root, not under the
        ' folder's own name.
        ZipFile.CreateFromDirectory(data, archive)
        Return archive
    End Function

    Private Shared Sub Restore(main As MainForm, archive As String)
        ' These two items exist only in the live folder; the restore tests expect both to be gone
        ' afterwards.
        File.WriteAllText(Path.Combine(AppDataFolder(), "stray.txt"), "")
        Directory.CreateDirectory(Path.Combine(AppDataFolder(), "Projects", "9"))
        ' Three dialogs in order: the file chooser, a Yes confirmation, then an OK message; they
        ' are queued first because PerformClick returns only after the handler's modal dialogs
        ' close.
        Answer(ChooseFile(archive), Press("Yes"), Press("OK"))
        main.btnRestore.PerformClick()
    End Sub

    <Fact>
    Sub Backup_writes_a_zip_with_the_database_and_projects_at_its_root()
        Dim main As MainForm = OpenMain(Project("Kept"))
        Directory.CreateDirectory(Path.Combine(AppDataFolder(), "Projects", "1", "Screenshots"))
        File.WriteAllText(Path.Combine(AppDataFolder(), "Projects", "1", "Screenshots", "a.png"), "image")
        Dim archive As String = Path.Combine(NewFolder(), "saved.legionbackup")
        Answer(ChooseFile(archive), Press("OK"))

        main.mnuBackup.PerformClick()

        Using zip As ZipArchive = ZipFile.OpenRead(archive)
            ' Names are normalised to forward slashes so the checks hold whichever separator the
            ' zip writer used.
            Dim names As String() = zip.Entries.Select(Function(e) e.FullName.Replace("\", "/")).ToArray()
            Assert.Contains("Legion.db", names)
            Assert.Contains("Projects/1/Screenshots/a.png", names)
        End Using
    End Sub

    <Fact>
    Sub Restore_replaces_the_data_folder_with_the_archive_and_reloads_the_list()
        Dim main As MainForm = OpenMain(Project("Current"))

        Restore(main, MakeArchive(withDatabase:=True))

        ' Only Restored is listed, so both the database and the list were replaced by the
        ' archive's copy.
        Assert.Equal({"Restored"}, ListedProjects(main))
        Assert.False(File.Exists(Path.Combine(AppDataFolder(), "stray.txt")))
        Assert.False(Directory.Exists(Path.Combine(AppDataFolder(), "Projects", "9")))
        Assert.True(File.Exists(Path.Combine(AppDataFolder(), "Projects", "1", "Screenshots", "r.png")))
    End Sub

    <Fact>
    Sub Restore_of_an_archive_without_a_database_keeps_the_current_one()
        Dim main As MainForm = OpenMain(Project("Current"))

        Restore(main, MakeArchive(withDatabase:=False))

        ' With no Legion.db in the archive, Current is still listed while stray.txt is gone: the
        ' files are replaced but the database is kept.
        Assert.Equal({"Current"}, ListedProjects(main))
        Assert.False(File.Exists(Path.Combine(AppDataFolder(), "stray.txt")))
        Assert.True(File.Exists(Path.Combine(AppDataFolder(), "Projects", "1", "Screenshots", "r.png")))
    End Sub

    <Fact>
    Sub Portable_copy_holds_the_program_its_marker_and_the_data()
        Dim main As MainForm = OpenMain(Project("Carried"))
        SelectFirstProject(main)
        Directory.CreateDirectory(Path.Combine(AppDataFolder(), "Projects", "1"))
        File.WriteAllText(Path.Combine(AppDataFolder(), "Projects", "1", "readme.txt"), "")
        Dim usb As String = NewFolder()
        Answer(ChooseFolder(usb), Press("OK"))

        main.btnPortable.PerformClick()

        ' The copy goes into a fixed-name subfolder of the chosen folder.
        Dim copy As String = Path.Combine(usb, "Legion Projects Manager")
        Assert.True(File.Exists(Path.Combine(copy, "LegionProjectsManager.exe")))
        Assert.True(File.Exists(Path.Combine(copy, "Portable.txt")))
        Assert.True(File.Exists(Path.Combine(copy, "Data", "Projects", "1", "readme.txt")))
        ' Opening a Database on the copied Data folder shows the project rows came along, not just
        ' the files.
        Assert.Equal("Carried", New Database(Path.Combine(copy, "Data")).GetProjects("").Single().Name)
    End Sub

    <Fact>
    Sub Portable_copy_leaves_an_existing_folder_when_the_answer_is_no()
        Dim main As MainForm = OpenMain(Project("Carried"))
        SelectFirstProject(main)
        Dim usb As String = NewFolder()
        Dim copy As String = Path.Combine(usb, "Legion Projects Manager")
        Directory.CreateDirectory(copy)
        File.WriteAllText(Path.Combine(copy, "keep.txt"), "")
        ' The existing folder with keep.txt leads to a question, and No must leave the folder as
        ' it was and write no marker.
        Answer(ChooseFolder(usb), Press("No"))

        main.btnPortable.PerformClick()

        Assert.True(File.Exists(Path.Combine(copy, "keep.txt")))
        Assert.False(File.Exists(Path.Combine(copy, "Portable.txt")))
    End Sub
End Class
