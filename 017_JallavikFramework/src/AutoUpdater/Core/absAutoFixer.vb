#Region " Imports "

Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Sql
Imports System.ComponentModel

#End Region

Namespace Jallavik.Framework.AutoUpdater.Core

    ''' <summary>
    ''' Base class for a fix runner. Subclasses supply RevisionCheck, RunFix and PreferredPatchType,
    ''' and report progress through Progress, ItemCount and ItemCurrent, each of which raises
    ''' eProgressChanged.
    ''' </summary>
    Public MustInherit Class absAutoFixer

#Region " Events "

        ' Lista degli eventi
        Dim cEvents As EventHandlerList

        ''' <summary>
        ''' The list is created on first access. OnProgressChanged checks the field instead, so
        ''' raising with no subscribers never allocates it.
        ''' </summary>
        Protected Overridable ReadOnly Property Events() As EventHandlerList
            Get
                If cEvents Is Nothing Then cEvents = New EventHandlerList()
                Return cEvents
            End Get
        End Property

#Region " Progress Changed "

        '''<summary>
        ''' Aggiunto per consentire lo sviluppo a blocchi delle procedure di fix.
        '''</summary>
        Public Custom Event eProgressChanged As EventHandler(Of EventArgs)
            AddHandler(ByVal value As EventHandler(Of EventArgs))
                Dim deleCurrent As EventHandler(Of EventArgs) = CType(Events.Item("eProgressChanged"), EventHandler(Of EventArgs))
                If deleCurrent Is Nothing Then
                    Events.AddHandler("eProgressChanged", value)
                Else
                    Events.Item("eProgressChanged") = CType([Delegate].Combine(deleCurrent, value), EventHandler(Of EventArgs))
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of EventArgs))
                ' When nothing is stored under the key, removal is a no-op. Removing the last
                ' handler leaves Nothing under the key, which the raise treats as no subscribers.
                Dim deleCurrent As EventHandler(Of EventArgs) = CType(Events.Item("eProgressChanged"), EventHandler(Of EventArgs))
                If deleCurrent Is Nothing Then
                    Events.RemoveHandler("eProgressChanged", value)
                Else
                    Events.Item("eProgressChanged") = CType([Delegate].Remove(deleCurrent, value), EventHandler(Of EventArgs))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
                Dim deleCurrent As EventHandler(Of EventArgs) = CType(Events.Item("eProgressChanged"), EventHandler(Of EventArgs))
                If deleCurrent IsNot Nothing Then deleCurrent.Invoke(sender, e)
            End RaiseEvent
        End Event

        ' Invoca l'evento, per essere codice-child-friendly, l'OnProgressChanged è Protected e Virtual, 
        ' così da consentire l'override
        Protected Friend Overridable Sub OnProgressChanged()

            ' Reads the field first so that a raise before any subscription does not create the
            ' list.
            If cEvents IsNot Nothing AndAlso Events.Item("eProgressChanged") IsNot Nothing Then RaiseEvent eProgressChanged(Me, EventArgs.Empty)

        End Sub

#End Region

#End Region

#Region " Properties "

#Region " Progress "

        ' Informativa sull'avanzamento
        Dim iProgress As Byte

        ''' <summary>
        ''' The setter ignores unchanged values and values above 100, so the event fires only on a
        ''' real change within 0..100. For example, with Progress at 40, setting 150 keeps 40 and
        ''' raises nothing.
        ''' </summary>
        Public Overridable Property Progress() As Byte
            Set(ByVal value As Byte)

                ' Valuto se il valore è effettivamente variato
                If iProgress = value Then Exit Property

                ' Valuto che sia nel range 0..100
                If value < 0 Or value > 100 Then Exit Property

                ' Imposto il valore
                iProgress = value

                ' Invoco il metodo che chiama correttamente l'evento
                OnProgressChanged()

            End Set
            Get
                Return iProgress
            End Get
        End Property

#End Region

#Region " Item "

        '''<summary>
        ''' Progress better way!
        '''</summary>
        Dim iItemCount As Integer

        ''' <value>Número de items a ser processado.</value>
        Public Overridable Property ItemCount() As Integer
            Set(ByVal value As Integer)
                ' This always raises once. The reset to 0 raises a second time when Progress was
                ' not already 0, so with Progress at 40 one assignment notifies twice.
                iItemCount = value

                ' Resetta il progresso dell'item, altrimenti la progressbar è uncasinocazzo.
                Progress = 0

                OnProgressChanged()
            End Set
            Get
                Return iItemCount
            End Get
        End Property

        ' Item corrente in fase di processamento
        Dim iItemCurrent As Integer

        ''' <value>Número do Item que está sendo processado.</value>
        Public Overridable Property ItemCurrent() As Integer
            Set(ByVal value As Integer)
                iItemCurrent = value

                ' Resetta il progresso dell'item, altrimenti la progressbar è uncasinocazzo.
                Progress = 0

                OnProgressChanged()
            End Set
            Get
                Return iItemCurrent
            End Get
        End Property


#End Region

#Region " Product Name "

        ' The Product for which the AutoFixer should check revision and fix
        Dim sProduct As String

        ''' <value>O Nome do Produto para o qual o AutoFixer executa a verificação e a correção.</value>
        Public Overridable Property Product() As String
            Get
                Return sProduct
            End Get
            Set(ByVal value As String)
                sProduct = value
            End Set
        End Property

#End Region

#End Region

#Region " Functions "

#Region " Revision Check "

        ''' <summary>
        ''' Product is set before delegating; AddPatchType filters on it.
        ''' </summary>
        Public Overridable Function RevisionCheck(ByVal sProdotto As String) As Integer
            Product = sProdotto
            Return RevisionCheck()
        End Function

        Public MustOverride Function RevisionCheck() As Integer
        Public MustOverride Function RunFix() As Boolean

#End Region

#Region " Check Compatibility "

        Dim sLastCheckCompatibility As String = String.Empty

        ''' <summary>
        ''' The program folder is scanned only while no patch type is listed and no minimal version
        ''' is recorded. If a scan finds neither, later calls scan again. Returns the highest
        ''' MinimalCompatibleVersion of this product's patches, or an empty string.
        ''' </summary>
        Public Function CheckCompatibility() As String

            If PatchTypes.Values.Count = 0 AndAlso _
               (String.IsNullOrEmpty(sLastCheckCompatibility)) Then AddPatchTypes(My.Application.Info.DirectoryPath)
            Return sLastCheckCompatibility

        End Function


#End Region

#Region " Patch Type "

        Dim lisPatchTypes As SortedList(Of AutoFixAttribute, Type)
        Protected Overridable ReadOnly Property PatchTypes() As SortedList(Of AutoFixAttribute, Type)
            Get
                ' Keyed by attribute and sorted through AutoFixAttribute.CompareTo, so types come
                ' out in ascending ID order. Two attributes with the same ID count as the same
                ' key.
                If lisPatchTypes Is Nothing Then lisPatchTypes = New SortedList(Of AutoFixAttribute, Type)(50)
                Return lisPatchTypes
            End Get
        End Property

        Protected MustOverride ReadOnly Property PreferredPatchType() As Type

        ' Add to the list of Patch Types those found inside the Patch Folder looking up for Assemblies
        Protected Overridable Function AddPatchTypes(ByVal sFolderPath As String) As Boolean
            Dim bo As Boolean = False
            ' Only the top folder is searched. Returns True once any file matches, even if none of
            ' them loads.
            ' Matched without regard to case, as on Windows (a file system such as Linux's tells JallavikADRUpdates.dll from *update*).
            Dim asFilePath() As String = IO.Directory.GetFiles(sFolderPath, "*.dll").Where(Function(f) IO.Path.GetFileName(f).ToLowerInvariant() Like "jallavik*update*.dll").ToArray()
            If asFilePath Is Nothing OrElse Not asFilePath.Length > 0 Then
                bo = False
            Else
                For Each sFile As String In asFilePath
                    ' Passing False means each failing assembly is logged and skipped, so one bad
                    ' file does not stop the rest.
                    AddPatchTypes(sFile, False)
                Next
                bo = True
            End If
            Return bo
        End Function

        ' Add to the list of Patch Types those found inside the Patch Folder looking up for Assemblies
        Protected Overridable Function AddPatchTypes(ByVal sASMFile As String, ByVal boThrow As Boolean) As Boolean
            Dim bo As Boolean = False

            Try
                Dim asm As Reflection.Assembly = Reflection.Assembly.LoadFile(sASMFile)
                AddPatchType(asm)
                bo = True
            Catch ex As Exception When Not boThrow
                bo = False
                App.BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            Return bo
        End Function

        Protected Overridable Function AddPatchType(ByVal ASM As Reflection.Assembly) As Boolean
            Dim bo As Boolean = False

            ' GetTypes throws before the loop if any type fails to load, so nothing from that
            ' assembly gets added.
            For Each t As Type In ASM.GetTypes
                ' Only types assignable to PreferredPatchType count. Attributes are read without
                ' inheritance, so only those declared on the type itself apply.
                If PreferredPatchType.IsAssignableFrom(t) Then
                    Dim atts() As AutoFixAttribute = CType(Attribute.GetCustomAttributes(t, GetType(AutoFixAttribute), False), AutoFixAttribute())
                    If atts IsNot Nothing AndAlso atts.Length > 0 Then
                        For Each at As AutoFixAttribute In atts
                            ' Once Product matches, Parent.DatabaseType is always read, because Or
                            ' does not short-circuit, so Parent must be set. DatabaseType None
                            ' accepts any DBMS. The first attribute with a given ID wins.
                            If at.Product = Product AndAlso _
                               (at.DatabaseType = enDBMSTypes.None Or at.DatabaseType = Parent.DatabaseType) AndAlso _
                               Not PatchTypes.ContainsKey(at) Then
                                PatchTypes.Add(at, t)
                                bo = True
                            End If
                            ' The version is taken only from this product's attributes, and the
                            ' highest one found is kept.
                            If at.Product = Product AndAlso Not String.IsNullOrEmpty(at.MinimalCompatibleVersion) AndAlso _
                               IsHigherVersion(at.MinimalCompatibleVersion, sLastCheckCompatibility) Then
                                sLastCheckCompatibility = at.MinimalCompatibleVersion
                            End If
                        Next
                    End If
                End If
            Next
            Return bo
        End Function

        ' Restituisce vero se sCandidate è una versione più alta di sCurrent
        Private Shared Function IsHigherVersion(ByVal sCandidate As String, ByVal sCurrent As String) As Boolean
            If String.IsNullOrEmpty(sCurrent) Then Return True
            Dim vCandidate As Version = Nothing, vCurrent As Version = Nothing
            If Version.TryParse(sCandidate, vCandidate) AndAlso Version.TryParse(sCurrent, vCurrent) Then Return vCandidate > vCurrent
            Return String.CompareOrdinal(sCandidate, sCurrent) > 0
        End Function

#End Region


#End Region

#Region " Parent Manager "

        Public Overridable Property Parent() As clConnectionManager
            Get
                Return cParent
            End Get
            Protected Set(ByVal value As clConnectionManager)
                cParent = value
            End Set
        End Property
        Dim cParent As clConnectionManager

#End Region

#Region " Fixed "

        ''' <value>Identifica se um Fix já foi rodado.</value>
        Public Overridable Property Fixed() As Boolean
            Get
                Return boFixed
            End Get
            Protected Set(ByVal value As Boolean)
                ' Only True is stored, so once set it stays True for the life of the object.
                If value Then boFixed = value
            End Set
        End Property
        Dim boFixed As Boolean

#End Region

#Region " NeedRestart "

        Public Overridable Property NeedRestart() As Boolean
            Get
                Return boNeedRestart
            End Get
            Protected Set(ByVal value As Boolean)
                ' Only True is stored, so once set it stays True for the life of the object.
                If value Then boNeedRestart = value
            End Set
        End Property
        Dim boNeedRestart As Boolean

#End Region

#Region " Constructors "

        Protected Sub New(ByRef cParentNew As clConnectionManager)

            ' Exclusive properties (cannon be modified afterwards)
            cParent = cParentNew

            ' Default values
            cEvents = Nothing

            ' Variables
            boFixed = False
            boNeedRestart = False
            iProgress = 0
            iItemCount = 0
            iItemCurrent = 0
            sProduct = String.Empty
            sLastCheckCompatibility = String.Empty
            lisPatchTypes = Nothing

        End Sub

#End Region

    End Class

End Namespace
