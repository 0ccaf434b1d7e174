Imports System.IO

''' <summary>
''' Méthodes utilitaires pour copier et backup un fichier local ou une geodatabase fichier
''' à partir d'un chemin source vers un chemin destination
''' </summary>
Public Class CopyDataUtility

    ''' <summary>
    ''' Holds the path of a single file, or of a file geodatabase folder when _isFileGeodatabase is
    ''' set; DestinationFile follows the same rule.
    ''' </summary>
    Dim SourceFile As String
    Dim DestinationFile As String
    ''' <summary>
    ''' Edition and ForcerRW together decide the final flag in Copy, which leaves the target
    ''' writable if either of them is True.
    ''' </summary>
    Dim Edition As Boolean = False
    Dim ForcerRW As Boolean = False
    ''' <summary>
    ''' The backup path is built lazily by RestoreFile and then reused, so Copy, Restore and CleanUp
    ''' must run on the same instance to see the same backup.
    ''' </summary>
    Dim _restoreFile As String
    ''' <summary>
    ''' Holds the read-only flag the target had before it was moved to the backup, and Restore puts
    ''' it back on the restored data.
    ''' </summary>
    Dim _sourceIsReadOnly As Boolean = False
    Dim _isFileGeodatabase As Boolean = False

    ''' <summary>
    ''' Constructeur pour une la copie d'un fichier
    ''' </summary>
    ''' <param name="source">chemin du fichier source</param>
    ''' <param name="dest">chemin du fichier destination</param>
    ''' <param name="edition">Ouverture en mode edition, ie. en readwrite</param>
    ''' <param name="isFIleGdb">Flag pour indiquer si la source est une geodatabase</param>
    Sub New(ByVal source As String, ByVal dest As String, ByVal edition As Boolean, Optional ByVal isFIleGdb As Boolean = False, Optional ByVal forcerRW As Boolean = False)
        SourceFile = source
        DestinationFile = dest
        Me.Edition = edition
        Me.ForcerRW = forcerRW
        Me._isFileGeodatabase = isFIleGdb
    End Sub

    ''' <summary>
    ''' Verifie si le fichier source a changé par rapport au fichier DESTINATION
    ''' </summary>
    Public Function HasChanged() As Boolean
        ' A geodatabase, or a destination file that does not exist, always counts as changed;
        ' otherwise the two last-write times are compared down to the tick.
        Dim returnValue As Boolean = True
        If Not _isFileGeodatabase Then
            If File.Exists(DestinationFile) = True Then
                Dim sourceInfo As New FileInfo(SourceFile)
                Dim destinationInfo As New FileInfo(DestinationFile)
                returnValue = Not sourceInfo.LastWriteTime.Ticks = destinationInfo.LastWriteTime.Ticks
            End If
        End If

        Return returnValue
    End Function

    ''' <summary>
    ''' Builds the name once, from the time of first use in 12-hour hhmmss form: at 14:05:09,
    ''' C:\data\map.shp becomes C:\data\map020509.shp.garc, C:\data\base.gdb becomes
    ''' C:\data\base020509.gdb.garc, and C:\data\base becomes C:\data\base020509.garc.
    ''' </summary>
    Private Property RestoreFile() As String
        Get
            If _restoreFile = "" Then
                Dim ext As String = Path.GetExtension(DestinationFile)
                If ext = "" Then
                    _restoreFile = DestinationFile + Now.ToString("hhmmss") + ".garc"
                Else
                    _restoreFile = DestinationFile.Remove(DestinationFile.Length - ext.Length) + Now.ToString("hhmmss") + ext + ".garc"
                End If
            End If
            Return _restoreFile
        End Get
        Set(ByVal value As String)
            _restoreFile = value
        End Set
    End Property

    ''' <summary>
    ''' For a geodatabase the path is a folder, and only the files directly inside it get the flag
    ''' because subfolders are not walked; otherwise the flag goes on the single file.
    ''' </summary>
    Public Sub SetReadOnly(ByVal file As String, ByVal ro As Boolean)
        If Me._isFileGeodatabase Then
            Dim files As String() = Directory.GetFiles(file)
            For Each f As String In files
                Dim finfo As New FileInfo(f)
                finfo.IsReadOnly = ro
            Next
        Else
            Dim finfo As New FileInfo(file)
            finfo.IsReadOnly = ro
        End If
    End Sub

    Public Sub SetSourceReadOnly(ByVal ro As Boolean)
        Me.SetReadOnly(SourceFile, ro)
    End Sub

    ''' <summary>
    ''' Moves the current target aside to the backup path and records its read-only flag in
    ''' _sourceIsReadOnly, and does nothing if the path does not exist.
    ''' </summary>
    Private Sub MoveReadOnlyFile(ByVal source As String, ByVal dest As String)
        If Me._isFileGeodatabase Then
            If Directory.Exists(source) Then
                Dim files As String() = Directory.GetFiles(source)
                For Each f As String In files
                    Dim finfo As New FileInfo(f)
                    ' Only the first file's flag is kept as the flag of the whole geodatabase, and
                    ' the folder is moved without clearing any flag.
                    _sourceIsReadOnly = finfo.IsReadOnly
                    Exit For
                Next
                Directory.Move(source, dest)
            End If
        Else
            Dim finfo As New FileInfo(source)
            If finfo.Exists Then
                _sourceIsReadOnly = finfo.IsReadOnly
                ' The flag is cleared before the move, so the backed-up file itself ends up
                ' writable.
                If _sourceIsReadOnly Then
                    finfo.IsReadOnly = False
                End If
                finfo.MoveTo(dest)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Vérifie si un fichier de destination existe et que l'on peut écrire dedans
    ''' </summary>
    Public Function WritableTargetExists() As Boolean
        Dim returnValue As Boolean = False
        If Me._isFileGeodatabase Then
            If Directory.Exists(Me.DestinationFile) Then
                Dim files As String() = Directory.GetFiles(Me.DestinationFile)
                ' The geodatabase counts as writable as soon as one of its top-level files is not
                ' read-only; an empty folder gives False.
                For Each f As String In files
                    Dim finfo As New FileInfo(f)
                    If finfo.Exists Then
                        returnValue = Not finfo.IsReadOnly
                    End If
                    If returnValue Then Exit For
                Next
            End If
        Else
            ' A missing file gives False, and so does a read-only one.
            Dim finfo As New FileInfo(Me.DestinationFile)
            If finfo.Exists Then
                returnValue = Not finfo.IsReadOnly
            End If
        End If
        Return returnValue
    End Function
    ''' <summary>
    ''' Copie le fichier source vers le fichier destination
    ''' </summary>
    ''' <param name="checkIfChanged">si vrai le fichier ne sera copié que si le source a changé</param>
    ''' <exception cref="System.Exception">Exception lancée si erreur lors de la copie</exception>
    Public Function Copy(Optional ByVal checkIfChanged As Boolean = False) As Boolean
        Dim currentState As String
        Try
            ' The parent folder of the target is created first, so the copy cannot fail on a
            ' missing directory.
            Dim targetFolder As String = Path.GetDirectoryName(DestinationFile)

            If Not Directory.Exists(targetFolder) Then
                Directory.CreateDirectory(targetFolder)
            End If

            If Me._isFileGeodatabase Then
                ' An existing geodatabase target is always backed up and rebuilt, because
                ' checkIfChanged is not looked at in this branch.
                If Directory.Exists(DestinationFile) Then
                    currentState = "Move"
                    Me.MoveReadOnlyFile(DestinationFile, Me.RestoreFile)
                End If
                ' After the move the target folder no longer exists, so it is recreated empty
                ' before the top-level files are copied into it one by one.
                If Not Directory.Exists(DestinationFile) Then
                    Directory.CreateDirectory(DestinationFile)
                End If

                For Each s As String In Directory.GetFiles(SourceFile)
                    Dim finfo As New FileInfo(s)
                    Dim targetFile As String = Path.Combine(DestinationFile, finfo.Name)
                    ' File.Copy without overwrite throws if the file already exists, and the move
                    ' above is what keeps the folder empty.
                    File.Copy(s, targetFile)
                Next
            Else
                ' With checkIfChanged set, an unchanged file is not copied at all, but the
                ' read-only flag below is still applied to the existing target.
                If Not checkIfChanged OrElse HasChanged() Then
                    If File.Exists(DestinationFile) Then
                        currentState = "Move"
                        Me.MoveReadOnlyFile(DestinationFile, Me.RestoreFile)
                    End If
                    currentState = "Copy"
                    File.Copy(SourceFile, DestinationFile)
                End If
            End If

            ' The target ends up read-only only when both Edition and ForcerRW are False.
            Me.SetReadOnly(DestinationFile, Not Edition And Not ForcerRW)
            Return True
        Catch ex As Exception
            ' Wraps any failure with the step reached (Move or Copy, or empty before the first
            ' move), the three paths and the inner message; reading RestoreFile here generates a
            ' name if none existed yet.
            Throw New Exception("Erreur dans CopyData.Copy(): " & currentState & vbCrLf & "Source : " & SourceFile & vbCrLf & "Destination : " & DestinationFile & vbCrLf & "Restore : " & Me.RestoreFile & vbCrLf & ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Restaure le fichier de destination avec l'original et supprime le restore
    ''' </summary>
    Public Function Restore() As Boolean
        Try
            If Me._isFileGeodatabase Then
                ' If a backup exists, it replaces the current target and gets back its recorded
                ' flag; with no backup, whatever is at the target is deleted.
                If Directory.Exists(RestoreFile) Then
                    If Directory.Exists(DestinationFile) Then
                        ' Flags are cleared before deleting, because deleting read-only files
                        ' throws.
                        Me.SetReadOnly(DestinationFile, False)
                        Directory.Delete(DestinationFile, True)
                    End If
                    Directory.Move(RestoreFile, DestinationFile)
                    Me.SetReadOnly(DestinationFile, _sourceIsReadOnly)
                ElseIf Directory.Exists(DestinationFile) Then
                    Me.SetReadOnly(DestinationFile, False)
                    Directory.Delete(DestinationFile, True)
                End If
            Else
                If File.Exists(RestoreFile) Then
                    If File.Exists(DestinationFile) Then
                        Me.SetReadOnly(DestinationFile, False)
                        File.Delete(DestinationFile)
                    End If
                    File.Move(RestoreFile, DestinationFile)
                    Me.SetReadOnly(DestinationFile, _sourceIsReadOnly)
                ElseIf File.Exists(DestinationFile) Then
                    Me.SetReadOnly(DestinationFile, False)
                    File.Delete(DestinationFile)
                End If
            End If

            Return True
        Catch ex As Exception
            Throw New Exception("Erreur dans CopyData.Restore()" & vbCrLf & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Supprime le fichier restore
    ''' </summary>
    Public Function CleanUp() As Boolean
        Try
            If Me._isFileGeodatabase Then
                ' Deletes the backup after clearing its read-only flags so the delete does not
                ' throw; a missing backup is simply skipped.
                If Directory.Exists(RestoreFile) Then
                    Me.SetReadOnly(RestoreFile, False)
                    Directory.Delete(RestoreFile, True)
                End If
            Else
                If File.Exists(RestoreFile) Then
                    Me.SetReadOnly(RestoreFile, False)
                    File.Delete(RestoreFile)
                End If
            End If

            Return True
        Catch ex As Exception
            Throw New Exception("Erreur dans CopyData.CleanUp()" & vbCrLf & ex.Message)
        End Try
    End Function

End Class
