' Serves as a base factory for `DbContext` instances bound to the connection manager passed at
' construction. The parameterless and key-based `Create` overloads, along with the one-argument
' `RunUpdates` and `RunUpdatesLegacy`, all forward to manager-taking overloads, and derived
' classes supply `Create` and `RunUpdates`. `RunUpdatesLegacy` compares the stored revision with
' the manager's required version, raises events and asks before running the fixer, then records
' the resulting version on the manager.
Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure
Imports Jallavik.Framework.Data.Sql
Imports Jallavik.Framework.Data.Entities.Interfaces
Imports Jallavik.Framework.Data.Entities.AutoFixer
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data.Common.Interfaces

Namespace Entities
    Public MustInherit Class DbContextFactory(Of TContext As DbContext)
        Implements IDbContextFactoryConfigurable(Of TContext)
        Implements Interfaces.IDbContextFactoryUpdates
        ''' <summary>
        ''' Assigned only in the constructor and exposed read-only through `Parent`; every
        ''' parameterless overload works against it.
        ''' </summary>
        Private cParent As clConnectionManager
        Public MustOverride Function Create(ByRef cConnectionMan As clConnectionManager) As TContext Implements IDbContextFactoryConfigurable(Of TContext).Create
        Public MustOverride Function RunUpdates(ByRef cConnectionMan As clConnectionManager) As Boolean Implements Interfaces.IDbContextFactoryUpdates.RunUpdates
        Public ReadOnly Property Parent As clConnectionManager
            Get
                Return cParent
            End Get
        End Property
        Public Function Create() As TContext Implements IDbContextFactory(Of TContext).Create
            Return Create(Parent)
        End Function
        ''' <summary>
        ''' A null or empty key uses `Parent`; any other key looks up a manager in
        ''' `BaseApp.Current.ConnectionMan`. The key is passed `ByRef` but is never reassigned here.
        ''' </summary>
        Public Function Create(ByRef sKey As String) As TContext Implements IDbContextFactoryConfigurable(Of TContext).Create
            If String.IsNullOrEmpty(sKey) Then
                Return Create(Parent)

            Else
                Return Create(BaseApp.Current.ConnectionMan(sKey))
            End If
        End Function
        Public Function RunUpdatesLegacy(sProductName As String, cAutoFixerProgress As IAutoFixerProgress) As Boolean Implements Interfaces.IDbContextFactoryUpdates.RunUpdatesLegacy
            Return RunUpdatesLegacy(Parent, sProductName, cAutoFixerProgress)
        End Function
        ''' <summary>
        ''' A negative revision means the check failed, and the result becomes `Not Generate(353)`.
        ''' A revision below `VersionRequired` raises event 350 and, on a Yes answer, runs the fixer
        ''' through `cAutoFixerProgress`. Success then requires the returned version to equal
        ''' `VersionRequired` exactly. A revision at or above the required one leaves the result
        ''' `True`.
        ''' </summary>
        Public Overridable Function RunUpdatesLegacy(ByRef cConnectionMan As clConnectionManager, sProductName As String, cAutoFixerProgress As IAutoFixerProgress) As Boolean Implements Interfaces.IDbContextFactoryUpdates.RunUpdatesLegacy
            Dim bRet As Boolean = True
            Dim cAutofix As New clAutoFixerEF(cConnectionMan)
            Dim byVersionCurrent As Integer = cAutofix.RevisionCheck(sProductName)
            If byVersionCurrent < 0 Then
                bRet = Not BaseApp.Current.EventMan.Generate(353)

            ElseIf byVersionCurrent < cConnectionMan.VersionRequired Then
                bRet = BaseApp.Current.EventMan.Generate(350)
                If bRet Then
                    If BaseApp.Current.EventMan.Display() = enMsgBoxResult.Yes Then
                        byVersionCurrent = cAutoFixerProgress.Action(cAutofix)
                        bRet = byVersionCurrent = cConnectionMan.VersionRequired
                    Else
                        bRet = False
                    End If

                End If

                ' A declined prompt, a version still short of the target, or event 350 not being
                ' generated all end here. For example, a stored version of 3, a required version
                ' of 5 and a No answer give `Not Generate(353)`.
                If Not bRet Then
                    ' Gestione ERRORE 
                    bRet = Not BaseApp.Current.EventMan.Generate(353)
                End If
            End If

            ' Runs on every path, so after a failed or declined update the manager holds the
            ' version actually found, such as 3 in the example above, or a negative value.
            cConnectionMan.Version = byVersionCurrent

            Return bRet
        End Function
        Public Function RunUpdates() As Boolean Implements Interfaces.IDbContextFactoryUpdates.RunUpdates
            Return RunUpdates(Parent)
        End Function
        ''' <summary>
        ''' The constructor is protected, so only derived factories can create an instance and fix
        ''' its `Parent`.
        ''' </summary>
        Protected Sub New(ByRef cParentNew As clConnectionManager)
            cParent = cParentNew
        End Sub

    End Class

End Namespace
