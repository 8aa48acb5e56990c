' Holds process-wide file-sharing connection settings: four lazily created profiles, one per
' profile type, and a shared DataSet whose Profiles table stores connection rows and whose Traffic
' table backs the traffic object. Profile rows come in through LoadProfiles as a string decrypted
' with clTripleDES keyed on the user GUID. They go out through SaveProfiles as the encrypted XML
' of one user's rows. Init then walks the rows for a user plus those stored under Guid.Empty,
' hands one row per profile type to the matching profile's Sync, and records the overall outcome
' in IsSync. ResetProfiles clears the profiles, the dataset and IsSync, so LoadProfiles and Init
' have to run again afterwards.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core

Namespace Files.Sharing

    Public Class clFileSharingConnectionManager

#Region "CORE"

        ''' <summary>
        ''' Each profile field is created on the first read of its property. ResetProfiles sets it
        ''' back to Nothing, so the next read yields a new, unsynced instance.
        ''' </summary>
        Private Shared cGenerico As clFileSharingProfile
        Public Shared Property Generico() As clFileSharingProfile
            Get
                If (cGenerico Is Nothing) Then cGenerico = New clFileSharingProfile
                Return cGenerico
            End Get
            Protected Set(value As clFileSharingProfile)
                cGenerico = value
            End Set
        End Property

        Private Shared cCartelli As clFileSharingProfile
        Public Shared Property Cartelli() As clFileSharingProfile
            Get
                If (cCartelli Is Nothing) Then cCartelli = New clFileSharingProfile
                Return cCartelli
            End Get
            Protected Set(value As clFileSharingProfile)
                cCartelli = value
            End Set
        End Property

        Private Shared cImmaginiVRQAllegate As clFileSharingProfile
        Public Shared Property ImmaginiVRQAllegate() As clFileSharingProfile
            Get
                If (cImmaginiVRQAllegate Is Nothing) Then cImmaginiVRQAllegate = New clFileSharingProfile
                Return cImmaginiVRQAllegate
            End Get
            Protected Set(value As clFileSharingProfile)
                cImmaginiVRQAllegate = value
            End Set
        End Property

        Private Shared cRisorseFTAllegate As clFileSharingProfile
        Public Shared Property RisorseFTAllegate() As clFileSharingProfile
            Get
                If (cRisorseFTAllegate Is Nothing) Then cRisorseFTAllegate = New clFileSharingProfile
                Return cRisorseFTAllegate
            End Get
            Protected Set(value As clFileSharingProfile)
                cRisorseFTAllegate = value
            End Set
        End Property

        ''' <summary>
        ''' Built with InitDataset(False), so it carries both the Profiles and Traffic tables. After
        ''' ResetProfiles the next read builds a new, empty one.
        ''' </summary>
        Private Shared dsProfileDataset As DataSet
        Public Shared Property ProfileDataset() As DataSet
            Get
                If (dsProfileDataset Is Nothing) Then dsProfileDataset = InitDataset(False)
                Return dsProfileDataset
            End Get
            Protected Set(value As DataSet)
                dsProfileDataset = value
            End Set
        End Property

        ''' <summary>
        ''' Created on first read around the ProfileDataset of that moment. It has no setter, and
        ''' ResetProfiles does not clear it.
        ''' </summary>
        Private Shared cTraffic As clFileSharingTraffic
        Public Shared ReadOnly Property Traffic() As clFileSharingTraffic
            Get
                If (cTraffic Is Nothing) Then cTraffic = New clFileSharingTraffic(ProfileDataset)
                Return cTraffic
            End Get
        End Property

        ''' <summary>
        ''' Set only by Init and ResetProfiles. It stays False until an Init call finds every
        ''' profile type it met synced.
        ''' </summary>
        Private Shared boSync As Boolean
        Public Shared Property IsSync() As Boolean
            Get
                Return boSync
            End Get
            Protected Set(ByVal value As Boolean)
                boSync = value
            End Set
        End Property

#End Region

#Region "INIT DEI DATASETS"

        ''' <summary>
        ''' Builds an empty dataset named FileSharingConnectionManager. Passing True leaves out the
        ''' Traffic table.
        ''' </summary>
        Public Shared Function InitDataset(ByVal boProfilesTableOnly As Boolean) As DataSet

            Dim ds As New DataSet("FileSharingConnectionManager")

            Dim dt As New DataTable("Profiles")
            With dt
                .Columns.Add("CI", GetType(String))
                .Columns.Add("flEnabled", GetType(Boolean))
                .Columns.Add("ProfileType", GetType(Integer)).AllowDBNull = False
                .Columns.Add("GUIDP_Utente", GetType(Guid)).AllowDBNull = False
                .Columns.Add("Protocol", GetType(Integer)).AllowDBNull = False
                .Columns.Add("DS", GetType(String))
                .Columns.Add("Server", GetType(String))
                .Columns.Add("Port", GetType(String))
                .Columns.Add("Login", GetType(Integer))
                .Columns.Add("Username", GetType(String))
                .Columns.Add("Password", GetType(String))
                .Columns.Add("RemotePath", GetType(String))
                .Columns.Add("MaxTransfers", GetType(Integer))
                .Columns.Add("MaxChunks", GetType(Integer))
                .Columns.Add("flLimits", GetType(Integer))
                .Columns.Add("UploadMaxPreviewSize", GetType(String))
                .Columns.Add("UploadMaxSize", GetType(String))

                ' The three-column key allows at most one row per profile type, user and protocol,
                ' so one user can hold several rows of a type that differ only by protocol. The
                ' key columns also reject nulls.
                .PrimaryKey = New DataColumn() {.Columns("ProfileType"), .Columns("GUIDP_Utente"), .Columns("Protocol")}
            End With
            ds.Tables.Add(dt)

            If (Not boProfilesTableOnly) Then

                Dim dtTraffic As New DataTable("Traffic")
                With dtTraffic
                    .Columns.Add("GUID", GetType(Guid))
                    .Columns.Add("Ext", GetType(String))
                    .Columns.Add("Upload", GetType(Boolean))
                    .Columns.Add("Text", GetType(String))
                    .Columns.Add("DS", GetType(String))
                    .Columns.Add("Size", GetType(String))
                    .Columns.Add("Completed", GetType(String))
                    .Columns.Add("Progress", GetType(Double))
                    .Columns.Add("ProgressDS", GetType(String))
                    .Columns.Add("Left", GetType(String))
                    .Columns.Add("Rate", GetType(String))
                    .Columns.Add("Added", GetType(String))
                    .Columns.Add("State", GetType(Byte))
                    .Columns.Add("StateDS", GetType(String))
                    .Columns.Add("Resume", GetType(Boolean))
                    .Columns.Add("URL", GetType(String))
                End With

                ds.Tables.Add(dtTraffic)

            End If

            Return ds

        End Function

#End Region


        ''' <summary>
        ''' Clearing through the setters makes each lazy getter rebuild its object on next access.
        ''' Rows loaded earlier go away with the old dataset.
        ''' </summary>
        Public Shared Sub ResetProfiles()

            Generico = Nothing
            Cartelli = Nothing
            ImmaginiVRQAllegate = Nothing
            RisorseFTAllegate = Nothing
            ProfileDataset = Nothing
            IsSync = False

        End Sub

        ''' <summary>
        ''' Returns True both when rows were read and when sValue is null or empty; in the empty
        ''' case the table is left unchanged. A failure in decryption or XML parsing is logged and
        ''' gives False.
        ''' </summary>
        Public Shared Function LoadProfiles(ByVal gGUIDUtente As Guid, ByVal sValue As String) As Boolean

            Dim boResult As Boolean = False

            Try

                If (Not String.IsNullOrEmpty(sValue)) Then

                    ' The passphrase and user GUID must match those used in SaveProfiles, or the
                    ' text will not decrypt to the XML written there.
                    Dim sXml As String = New clTripleDES("<ENCRYPTION_PASSPHRASE>", gGUIDUtente).Decrypt(sValue)

                    Using sr As New IO.StringReader(sXml)
                        ProfileDataset.Tables("Profiles").ReadXml(sr)
                        sr.Close()
                    End Using

                    ' Marks the rows just read as unchanged, so they do not appear as pending
                    ' additions.
                    ProfileDataset.Tables("Profiles").AcceptChanges()

                    boResult = True

                Else

                    boResult = True

                End If

            Catch ex As Exception

                boResult = False
                BaseApp.Current.GlobalLogger.Append(ex)

            End Try

            Return boResult

        End Function

        ''' <summary>
        ''' Returns the encrypted XML of the rows belonging to gGUIDUtente alone. It returns an
        ''' empty string both when that user has no rows and when an error occurs, so the result
        ''' cannot tell the two apart.
        ''' </summary>
        Public Shared Function SaveProfiles(ByVal gGUIDUtente As Guid) As String

            Dim sResult As String = String.Empty

            Try

                Dim sqlWhere As String = " GUIDP_Utente = '" & gGUIDUtente.ToString & "' "
                ' The filter stays on the table's DefaultView after this call. ToTable builds a
                ' new table holding only the visible rows.
                ProfileDataset.Tables("Profiles").DefaultView.RowFilter = sqlWhere
                Dim dtProfiles As DataTable = ProfileDataset.Tables("Profiles").DefaultView.ToTable

                If (dtProfiles.Rows.Count > 0) Then

                    Dim cTripleDES As New clTripleDES("<ENCRYPTION_PASSPHRASE>", gGUIDUtente)

                    Using sw As New IO.StringWriter
                        ' IgnoreSchema writes only the row data, which LoadProfiles reads back
                        ' into the existing Profiles columns.
                        dtProfiles.WriteXml(sw, XmlWriteMode.IgnoreSchema)
                        sResult = cTripleDES.Encrypt(sw.ToString)
                        sw.Close()
                    End Using

                End If

            Catch ex As Exception

                sResult = String.Empty
                BaseApp.Current.GlobalLogger.Append(ex)

            End Try

            Return sResult

        End Function

        Public Shared Function Init(ByVal gGUIDUtente As Guid) As Boolean

            Dim boResult As Boolean = False

            ' With a non-empty GUID, both that user's rows and the rows stored under Guid.Empty
            ' are candidates. With Guid.Empty the filter is empty and every row is selected.
            Dim sFiltro As String = If(gGUIDUtente <> Guid.Empty, " GUIDP_Utente = '" & Guid.Empty.ToString & "' OR GUIDP_Utente = '" & gGUIDUtente.ToString & "' ", String.Empty)
            ' Sorting by ProfileType keeps each type's rows together. Within a type, rows are
            ' tried in descending GUIDP_Utente order, then descending Protocol order.
            Dim aProfiles As DataRow() = ProfileDataset.Tables("Profiles").Select(sFiltro, " ProfileType ASC, GUIDP_Utente DESC, Protocol DESC ")

            ' Holds the last type that synced, so further rows of that type are skipped. It moves
            ' only on success, so after a failed row the next row of the same type gets its turn.
            Dim oldProfile As Integer = -1
            ' The profile types of which no row has synchronised yet.
            Dim lisUnsynced As New HashSet(Of Integer)
            For Each row As DataRow In aProfiles

                Dim currentProfile As Integer = CInt(row("ProfileType"))

                If (currentProfile = oldProfile) Then Continue For

                Select Case currentProfile

                    Case enProfileType.Generico
                        boResult = Generico.Sync(row)

                    Case enProfileType.Cartelli
                        boResult = Cartelli.Sync(row)

                    Case enProfileType.ImmaginiVRQAllegate
                        boResult = ImmaginiVRQAllegate.Sync(row)

                    Case enProfileType.RisorseFTAllegate
                        boResult = RisorseFTAllegate.Sync(row)

                    ' Rows of an unknown profile type count as synced.
                    Case Else : boResult = True

                End Select

                ' For example, take rows Generico A, Generico B and Cartelli C. If A fails,
                ' Generico goes into lisUnsynced; B succeeds and removes it; C succeeds, and
                ' IsSync becomes True. If B had failed too, Generico would stay in the set and
                ' IsSync would be False even though C synced.
                If (boResult) Then

                    oldProfile = currentProfile
                    lisUnsynced.Remove(currentProfile)

                Else

                    lisUnsynced.Add(currentProfile)

                End If

            Next

            ' boResult reflects only the last row processed and stays False when no row matched,
            ' so an empty selection leaves IsSync False.
            IsSync = boResult AndAlso lisUnsynced.Count = 0

            Return IsSync

        End Function

        ''' <summary>
        ''' Passing Guid.Empty leaves the filter empty, so rows of every user are considered.
        ''' </summary>
        Public Shared Function Init() As Boolean

            Return Init(Guid.Empty)

        End Function

        ''' <summary>
        ''' The private constructor blocks instantiation, and every other member is Shared, so the
        ''' class is used only through its static members.
        ''' </summary>
        Private Sub New()

        End Sub

    End Class

End Namespace
