''' <summary>
''' Provides the program's git console on top of LibGit2Sharp, with each operation returning a text
''' result that is shown to the user instead of raising an error. ParseGitCommand is the entry
''' point: it upper-cases the typed text and routes it to the matching git function. Only INIT and
''' HELP run before the project is flagged as having a repository. The working repository path lives
''' in m_szRepo, which gitInit, gitOpen or GitSetRepository must set first; most functions then open
''' a fresh Repository on that path for the single call and dispose it. A diff request flows from
''' gitDiff through gitDiffSub (finds the file's patch), GitWorkingFile (reads the working copy) and
''' CompareAndContrast (merges the two into marked lines).
''' </summary>
Module GitHubLib
    Private m_szCommandResult As String
    Private m_szRepo As String
    Public Function ParseGitCommand(szCommand As String)
        ' The whole line is upper-cased, so paths, file names, commit messages, user names and
        ' e-mails all reach the git functions in upper case.
        szCommand = szCommand.ToUpper
        ' Replace removes every "GIT " in the text, not only a leading one.
        szCommand = szCommand.Replace("GIT ", "")
        m_szCommandResult = "Unknown command"
        ' INIT and HELP are tested before the HasGitRepository check so they work on a project
        ' with no repository yet; every other command returns "Repository not created." until one
        ' exists.
        If szCommand.StartsWith("INIT") Then
            szCommand = szCommand.Replace("INIT ", "")
            ' The remaining text after "INIT " becomes the repository path; the comment and author
            ' are passed empty, so those placeholders in the ignore template end up blank.
            m_szCommandResult = gitInit(szCommand, frmMain.m_project.Name, "", "", False)
        ElseIf szCommand.StartsWith("HELP") Then
            m_szCommandResult = gitHelp()
        ElseIf frmMain.m_project.HasGitRepository Then
            If szCommand.StartsWith("STATUS") Then
                m_szCommandResult = gitStatus()
            ElseIf szCommand.StartsWith("LOG") Then
                m_szCommandResult = gitLog()
            ElseIf szCommand.StartsWith("ADDALL") Then
                m_szCommandResult = gitAddAll()
            ElseIf szCommand.StartsWith("ADD") Then
                szCommand = szCommand.Replace("ADD ", "")
                m_szCommandResult = gitAdd(szCommand)
            ElseIf szCommand.StartsWith("REMOVE") Then
                szCommand = szCommand.Replace("REMOVE ", "")
            ElseIf szCommand.StartsWith("DIFF") Then
                ' "DIFF" is removed without its trailing space, so Trim clears leftover spaces and
                ' a bare "DIFF" passes an empty file name.
                szCommand = szCommand.Replace("DIFF", "")
                m_szCommandResult = gitDiff(Trim(szCommand))
            ElseIf szCommand.StartsWith("COMMIT") Then
                szCommand = szCommand.Replace("COMMIT ", "")
                ' Expects exactly comment,user,email; "COMMIT FIX,USER,MAIL" splits into three
                ' parts, but a comma inside the message gives four parts and lands in the
                ' "Parameters missing" branch.
                Dim szParams As String() = szCommand.Split(",")
                If szParams.Count = 3 Then
                    m_szCommandResult = gitCommit(szParams(0), szParams(1), szParams(2))
                Else
                    m_szCommandResult = "Parameters missing"
                End If
            End If
        Else
            m_szCommandResult = "Repository not created."
        End If
        Return m_szCommandResult
    End Function
    Public Sub GitSetRepository(szRepo As String)
        ' Only stores the converted path; unlike gitOpen it does not check the path or set
        ' HasGitRepository.
        m_szRepo = HostPath(szRepo)
    End Sub
    Public Sub Main()

    End Sub
    Public Function gitInit(PathofRepo As String, szProjectName As String, szComment As String, szAuthor As String, BareGit As Boolean)
        Try
            ' Repository.Init returns the path of the created git directory, which is what the
            ' success message reports, while m_szRepo keeps the working folder passed in.
            PathofRepo = HostPath(PathofRepo)
            Dim repoPath As String = LibGit2Sharp.Repository.Init(PathofRepo, BareGit)
            Console.WriteLine(repoPath)
            m_szRepo = PathofRepo
            ' Sets the project flag and the status bar so later commands pass the repository check
            ' in ParseGitCommand.
            frmMain.m_project.HasGitRepository = True
            frmMain.ToolStripStatusLabelGit.Text = "Git Repo : Yes"
            ' Writes the ignore file into the new working folder straight away, so it exists
            ' before any add or commit.
            GenerateIgnoreList(m_szRepo, szProjectName, szComment, szAuthor)
            Return "Created repo : " & repoPath
        Catch ex As Exception
            Return ex.ToString
        End Try
    End Function
    Public Function gitLog()
        Try
            Dim retval As New System.Text.StringBuilder()
            Using repo = New LibGit2Sharp.Repository(m_szRepo)
                Dim logFormat As String = "ddd dd MMM HH:mm:ss yyyy K"

                ' Only the first 15 commits of the repository's commit walk are listed, in the
                ' library's default order starting from HEAD.
                For Each Commit As LibGit2Sharp.Commit In repo.Commits.Take(15)
                    retval.AppendLine(String.Format("commit {0}", Commit.Id))

                    ' A commit with more than one parent is a merge; its parents are shown as
                    ' 7-character short SHAs, as git's own log does.
                    If Commit.Parents.Count() > 1 Then 'Potentially many
                        retval.AppendLine(String.Format("Merge: {0}", String.Join(" ", Commit.Parents.Select(Function(p) p.Id.Sha.Substring(0, 7)).ToArray())))
                    End If

                    retval.AppendLine(String.Format("Author: {0} <{1}>", Commit.Author.Name, Commit.Author.Email))

                    ' The invariant culture keeps day and month names in English whatever the
                    ' machine's locale; the K specifier appends the time-zone offset.
                    retval.AppendLine(String.Format("Date:   {0}", Commit.Author.When.ToString(logFormat, System.Globalization.CultureInfo.InvariantCulture)))
                    retval.AppendLine()
                    retval.AppendLine(Commit.Message)
                    retval.AppendLine()
                Next
            End Using
            Return (retval.ToString)
        Catch ex As Exception
            Return (ex.ToString)
        End Try
    End Function
    Public Sub gitLsFiles(PathofRepo As String)
        Using repo = New LibGit2Sharp.Repository(PathofRepo)

            For Each entry As LibGit2Sharp.IndexEntry In repo.Index

                ' Stage level 0 is a normally staged entry, so only conflicted entries (stages 1
                ' to 3) are printed, with the mode in octal.
                If entry.StageLevel = 0 Then
                    Continue For
                End If

                Console.WriteLine("{0} {1} {2}       {3}", Convert.ToString(entry.Mode, 8), entry.Id.ToString(), CInt(entry.StageLevel), entry.Path)

            Next
        End Using
    End Sub
    Public Sub gitLsTree(PathofRepo As String, id As String)
        Using repo = New LibGit2Sharp.Repository(PathofRepo)
            ' Looks up a tree object by its SHA string; only the names of its immediate entries
            ' are printed, without descending into subtrees.
            Dim source As LibGit2Sharp.Tree = repo.Lookup(Of LibGit2Sharp.Tree)(id)

            For Each sourceItem As LibGit2Sharp.TreeEntry In source
                Console.WriteLine(sourceItem.Name)
            Next
        End Using
    End Sub
    Public Function gitMerge(User As String, EmailAddress As String, szBranchName As String) As String
        Try
            Dim retval As New System.Text.StringBuilder()
            Using repo = New LibGit2Sharp.Repository(m_szRepo)
                ' The named branch is merged into whatever branch HEAD currently points to, and
                ' the signature is stamped with local time.
                Dim foundBranch As LibGit2Sharp.Branch = repo.Branches(szBranchName)
                Dim signature As New LibGit2Sharp.Signature(User, EmailAddress, DateTime.Now)
                ' Merge
                repo.Merge(foundBranch, signature)
            End Using
            Return "Branches merged"
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    Public Function GitListBranches()
        Try
            Dim retval As New System.Text.StringBuilder()
            Using repo = New LibGit2Sharp.Repository(m_szRepo)
                ' Remote-tracking branches are excluded; the current branch is marked with a
                ' trailing "*".
                For Each nextBranch As LibGit2Sharp.Branch In repo.Branches.Where(Function(b1) Not b1.IsRemote)
                    If nextBranch.IsCurrentRepositoryHead Then
                        retval.AppendLine(nextBranch.FriendlyName & "*")
                    Else
                        retval.AppendLine(nextBranch.FriendlyName)
                    End If
                Next
            End Using
            ' A repository with no commits has no branches yet, which gives an empty list and this
            ' message.
            If retval.ToString() = "" Then
                retval.AppendLine("No branches.")
            End If
            Return retval.ToString()
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function
    Public Function GitCreateBranch(szBranchName As String)
        Try
            Using repo = New LibGit2Sharp.Repository(m_szRepo)
                ' The new branch points at the current HEAD commit; HEAD itself is not switched,
                ' GitSwitchBranch does that.
                repo.CreateBranch(szBranchName)
            End Using
            Return "Branch " & szBranchName & " created"
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function
    Public Function GitSwitchBranch(szBranchName As String)
        Try
            Using repo = New LibGit2Sharp.Repository(m_szRepo)
                Dim foundBranch As LibGit2Sharp.Branch = repo.Branches(szBranchName)
                ' A name that matches no branch gives Nothing, so the checkout is skipped and "No
                ' branch" is returned.
                If IsNothing(foundBranch) Then
                    Return "No branch"
                End If
                LibGit2Sharp.Commands.Checkout(repo, foundBranch)
            End Using
            Return "Switched to branch " & szBranchName
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function
    Public Function gitCommit(Comment As String, User As String, EmailAddress As String, Optional szFile As String = "")
        Try
            Using repo = New LibGit2Sharp.Repository(m_szRepo)
                ' With the auto-add setting on and a file given, that file is staged first through
                ' gitAdd, which opens its own repository instance and writes the index.
                If My.Settings.cfgGitAutoAdd And szFile <> "" Then
                    gitAdd(szFile)
                End If
                Dim signature As New LibGit2Sharp.Signature(User, EmailAddress, DateTime.Now)
                ' The same signature is used as both author and committer.
                repo.Commit(Comment, signature, signature)
            End Using
            Return "Changes committed"
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function
    Public Function gitAdd(PathAndFileName As String)
        Try
            Using repo = New LibGit2Sharp.Repository(m_szRepo)
                ' Git index paths use forward slashes, so Windows separators are converted before
                ' the path is added; the path must be relative to the working folder.
                PathAndFileName = PathAndFileName.Replace("\", "/")
                repo.Index.Add(PathAndFileName)
                ' Write saves the staged index to disk so a later Repository instance, such as the
                ' one gitCommit opens, sees the change.
                repo.Index.Write()
            End Using
            Return "Added " & PathAndFileName
        Catch ex As Exception
            Return ex.ToString
        End Try
    End Function

    Public Function gitRemove(Comment As String, User As String, EmailAddress As String, PathAndFileName As String)
        Try
            Using repo = New LibGit2Sharp.Repository(m_szRepo)
                Dim signature As New LibGit2Sharp.Signature(User, EmailAddress, DateTime.Now)
                ' The name is passed through MiscFunctions.GetFileMinusLocation before it is
                ' removed from the index.
                Dim fn As String = MiscFunctions.GetFileMinusLocation(PathAndFileName)
                repo.Index.Remove(fn)
                ' Removal is committed at once with the given comment and signature, so it does
                ' not wait for a separate COMMIT.
                repo.Commit(Comment, signature, signature)
            End Using
            Return "Removed " & PathAndFileName
        Catch ex As Exception
            Return ex.ToString
        End Try
    End Function
    Public Function gitAddAll()
        Try
            Using repo = New LibGit2Sharp.Repository(m_szRepo)
                ' adds all files to repo
                LibGit2Sharp.Commands.Stage(repo, "*")
            End Using
            Return ("Added all files")
        Catch ex As Exception
            Return (ex.ToString)
        End Try
    End Function
    Public Function gitDiff(FileName As String) As String
        Dim retval As New System.Text.StringBuilder()
        Using repo = New LibGit2Sharp.Repository(m_szRepo)
            ' Nothing here means the file has no unstaged change or the lookup failed; either case
            ' gives the "no changes" message.
            Dim pecPatchEntryChanges As LibGit2Sharp.PatchEntryChanges = gitDiffSub(FileName)
            If Not IsNothing(pecPatchEntryChanges) Then

                Dim Working As List(Of String) = GitWorkingFile(m_szRepo, FileName)
                Dim l1 As List(Of PatchLine) = CompareAndContrast(pecPatchEntryChanges, Working)
                For Each nextline As PatchLine In l1
                    ' Each output line is its action character (" ", "+", "-" or "\") followed by
                    ' the text, like unified diff lines.
                    retval.AppendLine(nextline.Action & nextline.Line)
                Next
            Else
                retval.AppendLine($"{FileName} - no changes were detected.")
            End If
            retval.AppendLine("")
        End Using
        Return retval.ToString


    End Function
    ''' <summary>
    ''' Builds a full listing of the working file with the diff's hunk lines merged in at their
    ''' positions. Every working line starts as context (" "); each hunk line is matched against the
    ''' slot at StartLine - 1 + i + l1, with StartLine taken as 1-based. Example: working lines
    ''' x,y,a,c and a hunk at StartLine 3 with " a","-b","+c": i=0 finds "a" at slot 2 and leaves
    ''' it; i=1 finds "c" at slot 3, not "b", so "-b" is inserted there; i=2 finds "c" at slot 4 and
    ''' marks it "+", giving x,y,a,-b,+c.
    ''' </summary>
    Public Function CompareAndContrast(pecPatchEntryChanges As LibGit2Sharp.PatchEntryChanges, Working As List(Of String)) As List(Of PatchLine)
        Dim li1 As List(Of PatchLine) = New List(Of PatchLine) ' prepare a working line list
        Dim pd As New PatchDetails(pecPatchEntryChanges.Patch)
        Dim i = 0
        For Each nextline As String In Working
            li1.Add(New PatchLine(" ", nextline))
        Next
        ' l1 is the number of lines inserted by earlier hunks, shifting later hunk positions down;
        ' l2 counts this hunk's insertions and is folded into l1 when the hunk ends.
        Dim l1 As Integer = 0
        Dim l2 As Integer = 0
        For Each oHunk As PatchLines In pd.PlusDetails
            For i = 0 To oHunk.Lines.Count - 1
                Try
                    ' Lines with an empty action are skipped and take no slot.
                    If oHunk.Lines(i).Action <> "" Then
                        ' A "\" line (the unified diff "\ No newline at end of file" marker) is
                        ' always inserted, since it has no matching line in the working file.
                        If oHunk.Lines(i).Action = "\" Then
                            li1.Insert(oHunk.StartLine - 1 + i + l1, New PatchLine("\", oHunk.Lines(i).Line))
                            l2 += 1
                        ElseIf oHunk.Lines(i).Action = "-" And li1(oHunk.StartLine - 1 + i + l1).Line <> oHunk.Lines(i).Line Then
                            li1.Insert(oHunk.StartLine - 1 + i + l1, New PatchLine("-", oHunk.Lines(i).Line))
                            l2 += 1
                        ElseIf oHunk.Lines(i).Action = " " And li1(oHunk.StartLine - 1 + i + l1).Line = oHunk.Lines(i).Line Then

                        ElseIf oHunk.Lines(i).Action = "+" And li1(oHunk.StartLine - 1 + i + l1).Line = oHunk.Lines(i).Line Then
                            ' An added line already in the working file is only re-marked, not
                            ' inserted, so the listing keeps a single copy.
                            li1(oHunk.StartLine - 1 + i + l1).Action = "+"
                        Else
                            li1.Insert(oHunk.StartLine - 1 + i + l1, New PatchLine("+", oHunk.Lines(i).Line))
                            l2 += 1
                        End If

                    End If
                Catch ex As Exception
                    Console.WriteLine("There are no more lines in the working file")
                End Try
            Next
            l1 += l2
            l2 = 0
        Next
        Return li1
    End Function
    Private Function gitDiffSub(FileName As String) As LibGit2Sharp.PatchEntryChanges
        Try
            Using repo = New LibGit2Sharp.Repository(m_szRepo)
                Dim latestCommit As LibGit2Sharp.Commit = repo.Commits.Last
                ' Compare with no arguments diffs the working directory against the index, so only
                ' changes not yet staged are found.
                For Each nextchanged As LibGit2Sharp.PatchEntryChanges In repo.Diff.Compare(Of LibGit2Sharp.Patch)()
                    Dim szPath As String = nextchanged.Path.ToLower
                    ' The patch path is lower-cased and given backslashes so it can be matched
                    ' case-insensitively against a Windows-style name relative to the repository
                    ' root.
                    szPath = Replace(szPath, "/", "\")
                    If szPath = FileName.ToLower() Then
                        Console.WriteLine($"{szPath} {nextchanged.Status.ToString} {nextchanged.Patch}")
                        Console.WriteLine(nextchanged.LinesAdded, nextchanged.LinesDeleted)
                        ' Returns the first matching entry; with no match, or after a swallowed
                        ' exception, the function ends without a value and returns Nothing.
                        Return nextchanged
                    End If
                Next
            End Using
        Catch ex As Exception
        End Try
    End Function
    Private Function GitWorkingFile(Path As String, fileName As String) As List(Of String)
        Dim rtn = String.Empty
        ' A backslash is inserted only when the folder path lacks one, so "C:\p" and "C:\p\" both
        ' give "C:\p\file".
        Dim fullpath As String = Path + IIf(Right(Path, 1) <> "\", "\", "") + fileName
        Try
            ' Carriage returns are stripped and the text split on line feeds, so "a\r\nb\r\n"
            ' gives "a", "b" and a final empty entry; a read error gives Nothing.
            Return Replace(New IO.StreamReader(fullpath).ReadToEnd(), vbCr, "").Split(vbLf).ToList()
        Catch ex As Exception
        End Try
        Return Nothing
    End Function
    Public Function gitDiff_old(szFile As String) As String
        Try
            Dim retval As New System.Text.StringBuilder()
            Using repo = New LibGit2Sharp.Repository(m_szRepo)
                Dim latestCommit As LibGit2Sharp.Commit = repo.Commits.Last
                For Each p As LibGit2Sharp.PatchEntryChanges In repo.Diff.Compare(Of LibGit2Sharp.Patch)()
                    ' Returns the raw patch text of the first file whose path matches
                    ' case-insensitively, with no separator conversion.
                    If p.Path.ToLower = szFile.ToLower Then
                        retval.AppendLine($"{p.Path} {p.Status.ToString} {p.Patch}")
                        Exit For
                    End If
                Next
            End Using
            Return retval.ToString()
        Catch ex As Exception
            Return ex.ToString
        End Try
    End Function
    Private Function gitDiffFile(szFile As String)
        Using repo = New LibGit2Sharp.Repository(m_szRepo)
            Dim commits As List(Of LibGit2Sharp.Commit) = New List(Of LibGit2Sharp.Commit)()

            ' Collects the commits that touched the file, newest first, from the repository's file
            ' history query.
            For Each entry As LibGit2Sharp.LogEntry In repo.Commits.QueryBy(m_szRepo + "\" + szFile).ToList
                commits.Add(entry.Commit)
            Next
            ' The trailing Nothing gives the oldest commit a neighbour, so comparing it to Nothing
            ' diffs it against an empty tree.
            commits.Add(Nothing)

            Dim idx As Integer = 0

            Dim patch As LibGit2Sharp.Patch = repo.Diff.Compare(Of LibGit2Sharp.Patch)(If(Object.Equals(commits(idx + 1), Nothing), Nothing, commits(idx + 1).Tree), If(Object.Equals(commits(idx), Nothing), Nothing, commits(idx).Tree))

            Dim entry1 As LibGit2Sharp.PatchEntryChanges = Nothing

            Try
                entry1 = patch.First(Function(e) e.Path = m_szRepo + "\" + szFile)
            Catch ex As Exception
            End Try

            If Not Object.Equals(entry1, Nothing) Then
                Dim text As String = entry1.Patch
            End If
        End Using
        Return ""
    End Function
    ''' <summary>
    ''' Reverses the status suffix gitStatus appends, turning a status line back into a plain path;
    ''' a line without a known suffix is returned as is.
    ''' </summary>
    Public Function RemoveFileStatus(szFile As String) As String
        If szFile.EndsWith(" (modified)") Then
            Return szFile.Replace(" (modified)", "")
        ElseIf szFile.EndsWith(" (new)") Then
            Return szFile.Replace(" (new)", "")
        ElseIf szFile.EndsWith(" (ignored)") Then
            Return szFile.Replace(" (ignored)", "")
        ElseIf szFile.EndsWith(" (deleted)") Then
            Return szFile.Replace(" (deleted)", "")
        ElseIf szFile.EndsWith(" (unknown)") Then
            Return szFile.Replace(" (unknown)", "")
        Else
            Return szFile
        End If
    End Function
    Public Function gitStatus()
        Try
            Dim retval As New System.Text.StringBuilder()
            Dim show As Boolean = True
            Using repo = New LibGit2Sharp.Repository(m_szRepo)
                For Each entry As LibGit2Sharp.StatusEntry In repo.RetrieveStatus(New LibGit2Sharp.StatusOptions())
                    ' Backup folder entries and build outputs (.dbg, .obj, .asm_tmp, .prg) are
                    ' hidden from the listing; the match ignores case.
                    If entry.FilePath.ToLower.StartsWith("bak/") Or
                       entry.FilePath.ToLower.EndsWith(".dbg") Or
                       entry.FilePath.ToLower.EndsWith(".obj") Or
                       entry.FilePath.ToLower.EndsWith(".asm_tmp") Or
                       entry.FilePath.ToLower.EndsWith(".prg") Then
                        show = False
                    Else
                        show = True
                    End If
                    If show Then
                        retval.Append(entry.FilePath)
                        ' Select Case matches the exact State value, so a file carrying other flag
                        ' combinations than those listed falls to "(unknown)".
                        Select Case entry.State
                            Case LibGit2Sharp.FileStatus.ModifiedInIndex, LibGit2Sharp.FileStatus.ModifiedInWorkdir
                                retval.AppendLine(" (modified)")
                            Case LibGit2Sharp.FileStatus.NewInIndex, LibGit2Sharp.FileStatus.NewInWorkdir
                                retval.AppendLine(" (new)")
                            Case LibGit2Sharp.FileStatus.Ignored
                                retval.AppendLine(" (ignored)")
                            Case LibGit2Sharp.FileStatus.DeletedFromIndex, LibGit2Sharp.FileStatus.DeletedFromWorkdir
                                retval.AppendLine(" (deleted)")
                            ' Or joins two flags into one value, so this case matches only a file
                            ' that is staged as new and then changed again in the working folder.
                            Case LibGit2Sharp.FileStatus.NewInIndex Or LibGit2Sharp.FileStatus.ModifiedInWorkdir
                                retval.AppendLine(" (modified)")
                            Case Else
                                retval.AppendLine(" (unknown)")
                        End Select
                    End If
                Next
            End Using
            Return retval.ToString()
        Catch ex As Exception
            Return ex.ToString
        End Try
    End Function
    Public Sub gitClone(PathofRepo As String, URLClone As String, Username As String, Password As String)
        Dim co As New LibGit2Sharp.CloneOptions()
        ' The credentials callback ignores what the server asks for and always answers with the
        ' username and password given here.
        co.FetchOptions.CredentialsProvider = Function(_url, _user, _cred) New LibGit2Sharp.UsernamePasswordCredentials() With {.Username = Username, .Password = Password}

        ' No exception is caught here, so a failed clone propagates to the caller.
        LibGit2Sharp.Repository.Clone(URLClone, PathofRepo, co)

    End Sub
    Public Function gitOpen(PathofRepo As String)
        Try
            PathofRepo = HostPath(PathofRepo)
            ' The project flag follows the check whether or not it succeeds, but m_szRepo is only
            ' replaced when the path is a valid repository, so a failed open leaves the earlier
            ' path in place.
            frmMain.m_project.HasGitRepository = LibGit2Sharp.Repository.IsValid(PathofRepo)
            If frmMain.m_project.HasGitRepository Then
                m_szRepo = PathofRepo
                Return "Valid repo : " & PathofRepo
            Else
                Return "Not a repo : " & PathofRepo
            End If
        Catch ex As Exception
            Return ex.ToString
        End Try
    End Function
    ''' <summary>
    ''' Returns the fixed usage text shown for the HELP command.
    ''' </summary>
    Private Function gitHelp()
        Dim retval As New System.Text.StringBuilder()
        retval.AppendLine("Supported git commands:")
        retval.AppendLine("git status   Show the status of the current project/repo")
        retval.AppendLine("git init     <repo path> Create a new repository at <repo path> location")
        retval.AppendLine("git log      Show HEAD commit logs")
        retval.AppendLine("git commit   <comment>,<User>,<Email> commit changes to repo")
        retval.AppendLine("git add      <filename> Add <filename> to repo")
        retval.AppendLine("git addall   Add all files in the repo directory to the repo")
        retval.AppendLine("git diff     <filename> show differences from previous commit")
        retval.AppendLine("")
        Return retval.ToString
    End Function
    Public Sub GenerateIgnoreList(szPath As String, szProject As String, szComment As String, szAuthor As String)
        Try
            Dim sb As New System.Text.StringBuilder
            ' The ignore file comes from a template in settings, with {now}, {author}, {comment}
            ' and {project} replaced by the current time and the arguments.
            sb.Append(My.Settings.cfgGitIgnore)
            sb.Replace("{now}", DateTime.Now.ToString)
            sb.Replace("{author}", szAuthor)
            sb.Replace("{comment}", szComment)
            sb.Replace("{project}", szProject)
            ' The file is written into szPath under the name in Constants.gszGitIgnore, replacing
            ' any existing one; write errors are swallowed.
            System.IO.File.WriteAllText(szPath + "\" + Constants.gszGitIgnore, sb.ToString & vbCrLf)
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' This and the branch routines below open the repository at the path passed in, not at
    ''' m_szRepo, and print to the console instead of returning text.
    ''' </summary>
    Public Sub gitListBranchs(PathofRepo As String)
        Using repo = New LibGit2Sharp.Repository(PathofRepo)

            For Each branch As LibGit2Sharp.Branch In repo.Branches.Where(Function(b1) Not b1.IsRemote)
                Console.WriteLine(String.Format("{0}{1}", If(branch.IsCurrentRepositoryHead, "*", " "), branch.FriendlyName))
            Next
        End Using
    End Sub
    Public Sub GitCreateBranch(PathofRepo As String, Branch As String)
        Using repo = New LibGit2Sharp.Repository(PathofRepo)
            repo.CreateBranch(Branch)
        End Using
    End Sub
    Public Sub gitDeleteBranch(PathofRepo As String, Branch As String)
        Using repo = New LibGit2Sharp.Repository(PathofRepo)
            repo.Branches.Remove(Branch)
        End Using
    End Sub
    Public Sub gitEditBranch(PathofRepo As String, Branch As String, NewDescription As String)
        Using repo = New LibGit2Sharp.Repository(PathofRepo)
            ' Branch descriptions live in the repository config under branch.<name>.description;
            ' newlines are removed so the value stays a single config line.
            Dim descriptionKey As String = String.Format("branch.{0}.description", Branch)

            repo.Config.[Set](Of String)(descriptionKey, NewDescription.Replace(System.Environment.NewLine, String.Empty))
            repo.Config.Unset(descriptionKey)
        End Using
    End Sub
    Public Sub gitCheckoutBranch(PathofRepo As String, Branch As String)
        Using repo = New LibGit2Sharp.Repository(PathofRepo)

            Dim foundBranch As LibGit2Sharp.Branch = repo.Branches(Branch)

            LibGit2Sharp.Commands.Checkout(repo, foundBranch)
        End Using
    End Sub
    ''' <summary>
    ''' Git's answers go to the output panel, shown if it is hidden, and to the build log.
    ''' </summary>
    Public Sub ShowGitOutput(ByVal szOutput As String)
        If frmMain.OutputPanelForm Is Nothing Then ViewEventHandler.ShowOutput()
        frmMain.m_Logger.LogOutput(szOutput, False)
    End Sub
End Module
