''' <summary>
''' Models a file-system path as a list of segments split on the directory separator, and classifies
''' it as an existing file, an existing directory, or a virtual (not yet existing) file or
''' directory. LoadPathFromString parses a string into segments, then LoadInf probes the disk and
''' caches an IO.FileInfo or IO.DirectoryInfo. A trailing separator in the input marks a virtual
''' path as a directory. The derived properties (FullPath, FileName, FileExtension, ParentDir and
''' others) read from the cached info objects when present and otherwise rebuild their result from
''' the segments. Create, Append and the dialog helpers all feed their results back through the same
''' loading routine, and the shared helpers strip invalid characters and shorten file names to fit
''' MAX_PATH.
''' </summary>
Public Class PathInfo
    ''' <summary>
    ''' Liste der Pfad-Elemente ohne die Verbindungszeichen (\)
    ''' </summary>
    Private Property PathElements As New List(Of String)
    ''' <summary>
    ''' Wenn PathInfo das Verzeichnis einer existierenden Datei bezeichnet, kann der Inhalt im FileInf-Objekt abgelesen werden
    ''' </summary>
    Private Property FileInf As IO.FileInfo
    ''' <summary>
    ''' Wenn PathInfo das Verzeichnis eines existierenden Verzeichnisses bezeichnet, kann der Inhalt im IO.DirectoryInfo-Objekt abgelesen werden
    ''' </summary>
    Private Property DirInf As IO.DirectoryInfo
    ''' <summary>
    ''' Wenn ein Pfad mit der der Prefix "\\?\" beginnt, ist der String länger als der Standard-Pfad und kann bis zu 32000 Zeichen lang sein.
    ''' </summary>
    Public Const LongPathPrefix As String = "\\?\"
    ''' <summary>
    ''' Used only by GetSafeFullPath, as the total character budget for the cleaned directory, one
    ''' separator, the base name and the extension.
    ''' </summary>
    Public Const MAX_PATH As Short = 250
    Public ReadOnly Property IsExistingFile As Boolean
        Get
            Return FileInf IsNot Nothing
        End Get
    End Property
    Public ReadOnly Property IsExistingDirectory As Boolean
        Get
            Return DirInf IsNot Nothing
        End Get
    End Property
    ''' <summary>
    ''' Gibt an, ob PathInfo einen virtuellen Pfad enthält, der nicht auf ein existierendes Verzeichnis verweist
    ''' </summary>
    Public ReadOnly Property IsVirtual As Boolean
        Get
            ' Reflects the disk as of the last LoadInf call, not the current disk state, because
            ' both info objects are cached only there.
            Return FileInf Is Nothing And DirInf Is Nothing
        End Get

    End Property
    ''' <summary>
    ''' Only matters while IsVirtual is true. It defaults to True, so a new object or a failed load
    ''' counts as a virtual file.
    ''' </summary>
    Private Property VirtualTypeIsFile As Boolean = True
    Public Property IsVirtualFile As Boolean
        Get
            ' For an existing entry this returns False whatever the flag says. IsVirtualFile and
            ' IsVirtualDirectory write the same flag, so setting either one to False makes the
            ' other True.
            Return If(IsVirtual And VirtualTypeIsFile, True, False)
        End Get
        Set(value As Boolean)

            VirtualTypeIsFile = value
        End Set
    End Property
    Public Property IsVirtualDirectory As Boolean
        Get
            Return If(IsVirtual And Not (VirtualTypeIsFile), True, False)
        End Get
        Set(value As Boolean)

            VirtualTypeIsFile = Not value
        End Set
    End Property
    Public ReadOnly Property IsFile As Boolean
        Get
            ' For an existing entry the cached info type decides; for a virtual path the flag
            ' decides.
            Return IsExistingFile Or IsVirtualFile
        End Get
    End Property
    Public ReadOnly Property IsDirectory As Boolean
        Get
            Return IsExistingDirectory Or IsVirtualDirectory
        End Get
    End Property
    Public ReadOnly Property IOFileInfo As IO.FileInfo
        Get
            Return FileInf
        End Get
    End Property
    Public ReadOnly Property IODirectoryInfo As IO.DirectoryInfo
        Get
            Return DirInf
        End Get
    End Property

    ''' <summary>
    ''' Der vollständige Pfad (einschließlich Dateiname) als String
    ''' </summary>
    ''' <remarks>Wenn der vom Objekt repräsentierte Pfad als Datei- oder Verzeichnispfahd aus dem betriebssystem eingebunden wurde, wird der Pfad von dort ausgelesen.
    '''    Bei einem virtuellen Pfad wird er aus den Pfadelementen zusammengesetzt</remarks>
    Public Property FullPath() As String
        Get
            Dim pathString As String = ""
            If IsExistingFile Then
                ' The long-path prefix is removed here, as LoadPathFromString also removes it, so
                ' FullPath round-trips through the setter unchanged.
                If IOFileInfo.FullName.StartsWith(PathInfo.LongPathPrefix) Then
                    pathString = IOFileInfo.FullName.Substring(PathInfo.LongPathPrefix.Length)
                Else
                    pathString = IOFileInfo.FullName
                End If
            ElseIf IsExistingDirectory Then
                If IODirectoryInfo.FullName.StartsWith(PathInfo.LongPathPrefix) Then
                    pathString = IODirectoryInfo.FullName.Substring(PathInfo.LongPathPrefix.Length)
                Else
                    pathString = IODirectoryInfo.FullName
                End If
            Else
                ' A virtual path is rebuilt from its segments; for example {"C:","data","a.txt"}
                ' gives "C:\data\a.txt".
                pathString = GetPathFromElements()
            End If
            Return pathString
        End Get
        Set(value As String)
            LoadPathFromString(value)
        End Set
    End Property
    Public ReadOnly Property PathWithoutFilename() As String
        Get
            Dim pathString As String = ""
            If IsExistingFile Then
                pathString = IOFileInfo.DirectoryName
            ElseIf IsExistingDirectory Then
                pathString = IODirectoryInfo.FullName
            ElseIf IsVirtualFile Then
                ' A virtual file drops its last segment, so {"C:","data","a.txt"} gives "C:\data".
                ' A virtual directory keeps all its segments.
                pathString = GetPathFromElements(1)
            Else
                pathString = GetPathFromElements()
            End If
            Return pathString
        End Get
    End Property
    Public ReadOnly Property PathWithoutFilenameAndDriveletter() As String
        Get
            Dim pathString As String = PathWithoutFilename
            ' Everything up to the first colon is dropped and the remaining pieces are joined
            ' without colons; for example "C:\data" splits into {"C","\data"} and gives "\data".
            Dim parts() As String = PathWithoutFilename.Split(":"c)
            If parts.Count > 1 Then
                pathString = ""
                For i As Integer = 1 To parts.Count - 1
                    pathString &= parts(i)
                Next
            End If
            Return pathString
        End Get
    End Property

    Public ReadOnly Property FileExtension() As String
        Get
            Dim extension = ""
            If IsExistingFile Then
                extension = FileInf.Extension
            ElseIf IsExistingDirectory Then
                extension = ""
            ElseIf IsVirtualFile And PathElements.Count > 0 Then
                ' Takes the text after the last dot in the last segment, ignoring empty pieces:
                ' "archive.tar.gz" gives ".gz", "readme" gives "", and ".bashrc" yields a single
                ' piece, so it gives "".
                Dim parts = PathElements.Item(PathElements.Count - 1).Split({"."c}, StringSplitOptions.RemoveEmptyEntries)
                If parts.Length > 1 Then
                    extension = "." & parts(parts.Length - 1)
                Else
                    extension = ""
                End If
            Else
                extension = ""
            End If
            Return extension
        End Get
    End Property
    Public ReadOnly Property FileName() As String
        Get
            Dim fname As String = ""
            If IsExistingFile Then
                fname = FileInf.Name
            ElseIf IsExistingDirectory Then
                fname = ""
            ElseIf IsVirtualFile And PathElements.Count > 0 Then
                fname = PathElements.Item(PathElements.Count - 1)
            Else
                fname = ""
            End If
            Return fname
        End Get
    End Property
    Public ReadOnly Property FileNameWithoutExtension() As String
        Get
            Dim fname As String = FileName
            Try
                If IsFile Then
                    ' The condition holds exactly when the extension is non-empty; for example
                    ' "a.txt" with ".txt" becomes Remove(1), giving "a". If Remove throws, the
                    ' assignment is skipped and the full name is returned.
                    If fname.Length > fname.Length - FileExtension.Length Then fname = fname.Remove(fname.Length - FileExtension.Length)
                Else
                    fname = ""
                End If
            Catch ex As Exception

            End Try
            Return fname
        End Get
    End Property
    ''' <summary>
    ''' Starts with no segments and no cached info, which makes the object a virtual file.
    ''' </summary>
    Public Sub New()
    End Sub
    Public Sub New(fullPathToFileOrDirectory As String)
        LoadPathFromString(fullPathToFileOrDirectory)
    End Sub
    ''' <summary>
    ''' Lädt einen Pfad als String
    ''' </summary>
    ''' <param name="path"></param>
    ''' <remarks>Bei der Verwendung des Security-nPrefix für lange Pfadnamen, der mit "\\?\" beginnt, ist der String länger als der Standard-Pfad. Die Funktion ist nicht im System.IO-Namespace enthalten. 
    '''  Es kann bis zu 32000 Zeichen lang sein.
    ''' </remarks>
    Public Sub LoadPathFromString(path As String)
        Try
            ' Trims the input, drops the "\\?\" prefix, then strips every trailing separator while
            ' remembering that one was present. For example "D:\new\" becomes "D:\new" with the
            ' flag set, so LoadInf treats it as a directory if it does not exist.
            path = path.Trim
            Dim directoryPathEndsWithSeparator As Boolean = False
            If path.StartsWith(PathInfo.LongPathPrefix) Then path = path.Substring(PathInfo.LongPathPrefix.Length)
            Do While path.EndsWith(IO.Path.DirectorySeparatorChar) Or path.EndsWith(IO.Path.AltDirectorySeparatorChar)
                directoryPathEndsWithSeparator = True
                path = path.Remove(path.Length - 1)
            Loop
            If path = "" Then
                PathElements = New List(Of String)
            Else
                ' Splits only on the primary separator, so alternate separators inside the path
                ' stay inside segments. A UNC path "\\srv\share" gives {"","","srv","share"}.
                Dim elements() As String = path.Split(IO.Path.DirectorySeparatorChar)
                PathElements = New List(Of String)(elements)
            End If
            LoadInf(directoryPathEndsWithSeparator)
        Catch ex As Exception
            PathElements = New List(Of String)
            FileInf = Nothing
            DirInf = Nothing
            IsVirtualFile = True
        End Try
    End Sub

    ''' <summary>
    ''' Lädt die dateispezifischen Informationen, wenn das Objekt einen existierenden Dateipfad repräsentiert
    ''' </summary>
    Private Sub LoadInf(Optional virtualIsDirectory As Boolean = False)
        ' Existence is checked against the string rebuilt from the segments, not the original
        ' input, and the file and directory checks run independently.
        If FileExists Then
            FileInf = New IO.FileInfo(GetPathFromElements)
        Else
            FileInf = Nothing
        End If
        If DirectoryExists Then
            DirInf = New IO.DirectoryInfo(GetPathFromElements)
        Else
            DirInf = Nothing
        End If
        ' The type flag is changed only for virtual paths; an existing entry keeps its cached info
        ' as its only type source.
        If IsVirtual Then
            If virtualIsDirectory Then
                IsVirtualFile = False
            Else
                IsVirtualFile = True
            End If
        End If
    End Sub
    Public Sub ReloadPath()
        ' Calls LoadInf with its default of False, so a virtual path previously marked as a
        ' directory reverts to a virtual file.
        LoadInf()
    End Sub
    Public Sub ClearPath()
        ' The empty string yields an empty segment list, which fails both existence checks and
        ' leaves an empty virtual file.
        LoadPathFromString("")
    End Sub
    Public Function GetPathFromElements() As String
        Return GetPathFromElements(0)
    End Function
    ''' <summary>
    ''' Removes up to stepBack segments from the end but never goes below one segment. It also stops
    ''' once the path starts with two empty segments (UNC form) and has at most four, so
    ''' {"","","srv","share","x"} with any stepBack stops at "\\srv\share".
    ''' </summary>
    Private Function GetPathFromElements(stepBack As UInteger) As String
        Dim pathString As String = ""
        If stepBack > 0 Then
            Dim backElements As New List(Of String)(PathElements)
            For i As Integer = 1 To stepBack
                If (backElements.Count <= 1) Then
                    Exit For
                ElseIf backElements.Count <= 4 And backElements.Item(0) = "" And backElements.Item(1) = "" Then
                    Exit For
                Else
                    backElements.RemoveAt(backElements.Count - 1)
                End If
            Next
            pathString = String.Join(IO.Path.DirectorySeparatorChar, backElements.ToArray)
            ' A single segment gets a separator appended, so "C:" becomes the root "C:\". An empty
            ' list joins to "".
            If backElements.Count = 1 Then
                If Not pathString.EndsWith(IO.Path.DirectorySeparatorChar) Then
                    pathString &= IO.Path.DirectorySeparatorChar
                End If
            End If
        Else
            pathString = String.Join(IO.Path.DirectorySeparatorChar, PathElements.ToArray)
            If PathElements.Count = 1 Then
                If Not pathString.EndsWith(IO.Path.DirectorySeparatorChar) Then
                    pathString &= IO.Path.DirectorySeparatorChar
                End If
            End If
        End If
        Return pathString
    End Function
    Public Function GetPathElements() As List(Of String)
        ' Returns a copy, so the caller's edits do not touch this object. SetPathFromElements
        ' instead stores the caller's list itself, so later changes to that list change this path.
        Return New List(Of String)(PathElements)
    End Function

    Public Function SetPathFromElements(Elements As List(Of String)) As String
        PathElements = Elements
        ' Reloading through ReloadPath means a virtual result is always classified as a virtual
        ' file.
        ReloadPath()
        Return GetPathFromElements()
    End Function
    Public Overrides Function ToString() As String
        Return GetPathFromElements()
    End Function
    Private ReadOnly Property FileExists() As Boolean
        Get
            Return IO.File.Exists(GetPathFromElements)
        End Get
    End Property
    Private ReadOnly Property DirectoryExists() As Boolean
        Get
            Return IO.Directory.Exists(GetPathFromElements)
        End Get
    End Property
    ''' <summary>
    ''' For an existing directory with no parent (a root), the root itself is returned. A virtual
    ''' path drops one segment and is forced to a virtual directory, though the flag has no effect
    ''' if that parent already exists.
    ''' </summary>
    Public ReadOnly Property ParentDir() As PathInfo
        Get
            Dim pi As New PathInfo
            If IsExistingFile Then
                pi.LoadPathFromString(IOFileInfo.Directory.FullName)
            ElseIf IsExistingDirectory Then
                If IODirectoryInfo.Parent Is Nothing Then
                    pi.LoadPathFromString(IODirectoryInfo.Root.FullName)
                Else
                    pi.LoadPathFromString(IODirectoryInfo.Parent.FullName)
                End If
            Else
                pi.LoadPathFromString(GetPathFromElements(1))
                pi.IsVirtualDirectory = True
            End If
            Return pi
        End Get
    End Property
    Public Function Append(path As String) As PathInfo
        Dim newInstance As New PathInfo
        Dim pString As String = PathWithoutFilename
        ' Leading separators are removed, because Path.Combine would let a rooted second argument
        ' replace the base path; a lone separator becomes "".
        While path.Length > 1 AndAlso (path.Substring(0, 1) = IO.Path.DirectorySeparatorChar Or path.Substring(0, 1) = IO.Path.AltDirectorySeparatorChar)
            path = path.Remove(0, 1)
        End While
        If path.Trim = IO.Path.DirectorySeparatorChar Or path.Trim = IO.Path.AltDirectorySeparatorChar Then path = ""
        pString = IO.Path.Combine(pString, path)
        ' A file path keeps its name at the end, so appending "sub" to "C:\data\a.txt" gives
        ' "C:\data\sub\a.txt".
        If IsFile Then
            pString = IO.Path.Combine(pString, FileName)
        End If
        newInstance.LoadPathFromString(pString)
        Return newInstance
    End Function
    ''' <summary>
    ''' Legt eine Datei oder ein Verzeichnis an
    ''' </summary>
    ''' <remarks>Wenn das Objekt einen existierenden Datei- oder Verzeichnispfad repräsentiert, gibt "Create" True zurück</remarks>
    Public Function Create() As Boolean
        Dim ok As Boolean = False
        Try
            ' Only virtual paths are created; for existing entries neither branch runs and the
            ' method still returns True. A file's parent is created first through its own Create
            ' call.
            If IsVirtualDirectory Then 'Anlegen eines Ordners
                IO.Directory.CreateDirectory(FullPath)
            ElseIf IsVirtualFile Then 'Anlegen einer Datei
                ParentDir.Create()
                ' File.Create returns an open stream, which is closed at once so no handle stays
                ' open on the new file.
                IO.File.Create(FullPath).Close()
            End If
            ' IsVirtualDirectory is read before the reload, so the directory type is kept if the
            ' path still does not exist afterwards.
            LoadInf(IsVirtualDirectory)
            ok = True
        Catch ex As Exception
            ok = False
        End Try
        Return ok
    End Function
    Public Function OpenFolderBrowserDialog(Optional defaultPath As String = "", Optional message As String = "Ordner auswählen", Optional dialogOwner As IWin32Window = Nothing) As Boolean
        Try
            ' Falls back to the current path. Any failure, including a Nothing argument, returns
            ' False, just like a cancelled dialog.
            If defaultPath.Trim = "" Then defaultPath = GetPathFromElements()
            Dim ofd As New FolderBrowserDialog
            ofd.SelectedPath = defaultPath
            ofd.Description = message
            If ofd.ShowDialog(dialogOwner) = System.Windows.Forms.DialogResult.OK Then
                ' The appended separator makes LoadPathFromString treat the selection as a
                ' directory even if it is missing at load time.
                LoadPathFromString(ofd.SelectedPath & IO.Path.DirectorySeparatorChar)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function OpenFileDialog(Optional defaultPath As String = "", Optional filter As String = "", Optional message As String = "Datei auswählen", Optional dialogOwner As IWin32Window = Nothing) As Boolean
        Try
            Dim ofd As New OpenFileDialog
            If defaultPath <> "" Then
                ' The default path is parsed into a temporary object, so this object stays
                ' unchanged unless the user confirms a choice.
                Dim pi As New PathInfo(defaultPath.Trim)
                If pi.PathWithoutFilename <> "" Then ofd.InitialDirectory = pi.PathWithoutFilename
                If pi.FileName <> "" Then ofd.FileName = pi.FileName
            Else
                If PathWithoutFilename <> "" Then ofd.InitialDirectory = PathWithoutFilename
                If FileName <> "" Then ofd.FileName = FileName
            End If
            ofd.Title = message
            ofd.Multiselect = False
            If filter <> "" Then ofd.Filter = filter
            If ofd.ShowDialog(dialogOwner) = System.Windows.Forms.DialogResult.OK Then
                LoadPathFromString(ofd.FileName)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function SaveFileDialog(Optional defaultPath As String = "", Optional filter As String = "", Optional message As String = "Datei auswählen", Optional dialogOwner As IWin32Window = Nothing) As Boolean
        Try
            Dim ofd As New SaveFileDialog
            If defaultPath <> "" Then
                ' Uses the same pre-filling as OpenFileDialog; the chosen file need not exist, so
                ' the reload may leave a virtual file.
                Dim pi As New PathInfo(defaultPath.Trim)
                If pi.PathWithoutFilename <> "" Then ofd.InitialDirectory = pi.PathWithoutFilename
                If pi.FileName <> "" Then ofd.FileName = pi.FileName
            Else
                If PathWithoutFilename <> "" Then ofd.InitialDirectory = PathWithoutFilename
                If FileName <> "" Then ofd.FileName = FileName
            End If
            ofd.Title = message
            If filter <> "" Then ofd.Filter = filter
            If ofd.ShowDialog(dialogOwner) = System.Windows.Forms.DialogResult.OK Then
                LoadPathFromString(ofd.FileName)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Writes the platform's separator characters to the console.
    ''' </summary>
    Private Sub ShowSeperators()
        Console.WriteLine("Path.AltDirectorySeparatorChar={0}", _
            IO.Path.AltDirectorySeparatorChar)
        Console.WriteLine("Path.DirectorySeparatorChar={0}", _
            IO.Path.DirectorySeparatorChar)
        Console.WriteLine("Path.PathSeparator={0}", _
            IO.Path.PathSeparator)
        Console.WriteLine("Path.VolumeSeparatorChar={0}", _
            IO.Path.VolumeSeparatorChar)
    End Sub
    Public Shared Function GetSafeFileName(fileName As String, Optional replacement As String = "") As String
        ' Splits on every invalid file-name character and rejoins the pieces with the replacement;
        ' for example "a/b.txt" with "_" gives "a_b.txt", and with the default "" the character is
        ' simply removed.
        Dim parts() As String = fileName.Split(IO.Path.GetInvalidFileNameChars)
        Return String.Join(replacement, parts)
    End Function
    Public Shared Function GetSafeDirectoryName(directoryName As String, Optional replacement As String = "") As String
        ' GetInvalidPathChars does not include separators, so the directory structure survives the
        ' cleaning.
        Dim parts() As String = directoryName.Split(IO.Path.GetInvalidPathChars)
        Return String.Join(replacement, parts)
    End Function
    ''' <summary>
    ''' Säubert Verzeichnis und Dateiname von ungültigen Zeichen und fügt sie zusammen.
    ''' </summary>
    Public Shared Function GetSafeFullPath(fullPathInput As Object) As String
        Try
            Dim p As New PathInfo(CStr(fullPathInput))
            Dim MaxCharactersInFileName As Integer = MAX_PATH
            MaxCharactersInFileName -= (PathInfo.GetSafeDirectoryName(p.PathWithoutFilename, "").Length + 1)
            MaxCharactersInFileName -= p.FileExtension.Length
            If MaxCharactersInFileName > 0 Then
                Dim fName As String = PathInfo.GetSafeFileName(p.FileNameWithoutExtension, "")
                If MaxCharactersInFileName < fName.Length Then
                    ' Trimming after the cut removes spaces at the edge, so the name can end up
                    ' shorter than the budget.
                    fName = Trim(fName.Substring(0, MaxCharactersInFileName))
                End If
                fName &= p.FileExtension
                p.LoadPathFromString(PathInfo.GetSafeDirectoryName(p.PathWithoutFilename, ""))
                ' Forcing a directory makes Append keep every segment and add only fName. As a
                ' virtual file it would drop the last directory segment.
                p.IsVirtualDirectory = True
                p = p.Append(fName)
            End If
            Return p.FullPath
        Catch ex As Exception
            Return CStr(fullPathInput)
        End Try
    End Function
End Class
