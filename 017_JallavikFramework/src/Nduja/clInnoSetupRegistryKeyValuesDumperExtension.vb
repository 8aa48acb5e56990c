' Adds to event dumps the values stored under the current product's InnoSetup uninstall registry
' key, trying HKEY_LOCAL_MACHINE first and then HKEY_CURRENT_USER. priGetKeyPaths builds both
' candidate paths from a product code. That code comes from the GUI object captured in the
' constructor when it is an absBaseSpicyGUI, and otherwise from absNduja.GetCurrentProductKey.
' EventDumper_Write prints each path it tries and the non-empty values it finds, while
' EventDumper_Get stores the whole value set of a key. Both stop at the first key that yields
' values. Order is always 89, so both handler properties always return the private methods.
Imports Jallavik.Framework.Nduja.Core
Imports Microsoft.Win32
Imports System.Text
Imports Jallavik.Framework.Core

Namespace Jallavik.Framework.Nduja
    Public Class clInnoSetupRegistryKeyValuesDumperExtension
        Inherits Framework.Core.Log.EventDumper.absEventDumperExtensionBase

        ''' <summary>
        ''' Holds TasteSpicy only when it is an absBaseSpicyGUI, because AuthenticationCode is read
        ''' from that type; otherwise it is Nothing and the product key comes from absNduja.
        ''' </summary>
        Private cSpicyGUI As absBaseSpicyGUI

#Region "Constructor"

        Public Sub New(ByVal cParentNEW As Framework.Core.Log.EventDumper.clEventDumper)
            MyBase.New(cParentNEW)

            ' The TypeOf test guards the DirectCast, which would throw InvalidCastException for
            ' any other type.
            If (App.BaseApp.Current.TasteSpicy IsNot Nothing AndAlso TypeOf App.BaseApp.Current.TasteSpicy Is absBaseSpicyGUI) Then
                cSpicyGUI = DirectCast(App.BaseApp.Current.TasteSpicy, absBaseSpicyGUI)
            Else
                cSpicyGUI = Nothing
            End If
        End Sub

#End Region

#Region "Public Overrides"

        ''' <summary>
        ''' A constant positive value, so the Order &gt; 0 tests in both handler properties always
        ''' choose this class's own methods.
        ''' </summary>
        Public Overrides ReadOnly Property Order As Integer
            Get
                Return 89
            End Get
        End Property

        Public Overrides ReadOnly Property WriteHandler As Framework.Core.Log.EventDumper.EventDumperWriteHandler
            Get
                If (Order > 0) Then
                    Return New Framework.Core.Log.EventDumper.EventDumperWriteHandler(AddressOf EventDumper_Write)
                Else
                    Return MyBase.WriteHandler
                End If
            End Get
        End Property

        Public Overrides ReadOnly Property GetHandler As Framework.Core.Log.EventDumper.EventDumperGetHandler
            Get
                If (Order > 0) Then
                    Return New Framework.Core.Log.EventDumper.EventDumperGetHandler(AddressOf EventDumper_Get)
                Else
                    Return MyBase.GetHandler
                End If
            End Get
        End Property

#End Region

#Region "Private"

        Private Function EventDumper_Write(ByRef sbTarget As StringBuilder) As Boolean
            Dim bReturn As Boolean = True

            Try
                Dim lKeyPaths As List(Of System.Tuple(Of RegistryKey, String)) = priGetKeyPaths()

                If (lKeyPaths IsNot Nothing AndAlso lKeyPaths.Count > 0) Then
                    Parent.AppendDumpTitle(sbTarget, "InnoSetup Registry Key Values", "clInnoSetupRegistryKeyValuesDumperExtension")

                    For Each t As Tuple(Of RegistryKey, String) In lKeyPaths
                        ' A failure on one candidate is caught here and the loop moves on to the
                        ' next path, so one unreadable key does not end the dump.
                        Try
                            Dim bValueFound As Boolean = False

                            ' Each path is printed before it is opened, so the dump shows every
                            ' location tried up to the first match, even ones that do not exist.
                            Parent.AppendDumpData(sbTarget, System.IO.Path.Combine(t.Item1.Name, t.Item2))

                            ' OpenSubKey returns Nothing for a missing key, and the loop then goes
                            ' on to the next candidate.
                            Dim rkTarget As RegistryKey = t.Item1.OpenSubKey(t.Item2)

                            If (rkTarget IsNot Nothing) Then
                                Dim dicValues As Dictionary(Of String, Object) = rkTarget.GetValueNamesAndValues()

                                If (dicValues IsNot Nothing AndAlso dicValues.Count > 0) Then
                                    For Each kvp As System.Collections.Generic.KeyValuePair(Of String, Object) In dicValues
                                        ' Values with an empty name, or whose value is Nothing,
                                        ' are left out. A value whose text is empty is not printed
                                        ' but still counts as found, which ends the search after
                                        ' this key.
                                        If (Not String.IsNullOrEmpty(kvp.Key) AndAlso kvp.Value IsNot Nothing) Then
                                            If (Not String.IsNullOrEmpty(kvp.Value.ToString())) Then
                                                Parent.AppendDumpData(sbTarget, kvp.Key, CStr(kvp.Value))
                                            End If

                                            bValueFound = True
                                        End If
                                    Next
                                End If

                                ' The key is closed before the Exit For, so the handle is released
                                ' whether the loop stops or continues.
                                rkTarget.Close()

                                If (bValueFound) Then
                                    Exit For
                                End If
                            End If
                        Catch ex As Exception
                        End Try
                    Next
                End If
            Catch ex As Exception
                bReturn = False
                ' An exception outside the per-key handling, such as one from priGetKeyPaths, ends
                ' the dump with False.
                Parent.AppendDumpException(sbTarget, ex, "InnoSetup Registry Key Values Dumper Extension Exception")
            End Try

            Return bReturn
        End Function

        ''' <summary>
        ''' Unlike Write, this adds the whole value dictionary as one entry, unfiltered, and nothing
        ''' is added for paths that are missing or have no values.
        ''' </summary>
        Private Function EventDumper_Get(ByRef dicTarget As System.Collections.Generic.Dictionary(Of String, Object)) As Boolean
            Dim bReturn As Boolean = True

            Try
                Dim lKeyPaths As List(Of System.Tuple(Of RegistryKey, String)) = priGetKeyPaths()

                If (lKeyPaths IsNot Nothing AndAlso lKeyPaths.Count > 0) Then
                    For Each t As Tuple(Of RegistryKey, String) In lKeyPaths
                        Try
                            Dim bValueFound As Boolean = False
                            Dim rkTarget As RegistryKey = t.Item1.OpenSubKey(t.Item2)

                            If (rkTarget IsNot Nothing) Then
                                Dim dicValues As Dictionary(Of String, Object) = rkTarget.GetValueNamesAndValues()

                                If (dicValues IsNot Nothing AndAlso dicValues.Count > 0) Then
                                    ' Backslashes in the full key name are doubled, so
                                    ' HKEY_CURRENT_USER\SOFTWARE becomes
                                    ' HKEY_CURRENT_USER\\SOFTWARE before it is used as the
                                    ' dictionary key.
                                    Dim sKeyName As String = rkTarget.Name.Replace("\", "\\")

                                    dicTarget.Add(sKeyName, dicValues)

                                    bValueFound = True
                                End If

                                rkTarget.Close()

                                If (bValueFound) Then
                                    Exit For
                                End If
                            End If
                        Catch ex As Exception
                        End Try
                    Next
                End If
            Catch ex As Exception
                bReturn = False
                dicTarget.Add("InnoSetup.Exception", ex.ToString())
            End Try

            Return bReturn
        End Function

        ''' <summary>
        ''' Returns the two candidates in lookup order, machine-wide first and then per-user, both
        ''' pointing to the same subkey path.
        ''' </summary>
        Private Function priGetKeyPaths() As List(Of System.Tuple(Of RegistryKey, String))
            Dim sBasePath As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall"
            Dim sProductCode As String = String.Empty

            If (cSpicyGUI IsNot Nothing) Then
                ' Upper-casing with the invariant culture keeps the key name independent of the
                ' current culture.
                sProductCode = cSpicyGUI.AuthenticationCode.ToUpperInvariant()
            Else
                sProductCode = absNduja.GetCurrentProductKey().ToUpperInvariant()
            End If

            ' The doubled braces in the format string produce literal braces, so a product code of
            ' ABC becomes the subkey name {ABC}_is1.
            Dim sKeyName As String = String.Format("{{{0}}}_is1", sProductCode)

            Return New List(Of System.Tuple(Of RegistryKey, String)) From {
                New System.Tuple(Of RegistryKey, String)(Microsoft.Win32.Registry.LocalMachine, System.IO.Path.Combine(sBasePath, sKeyName)),
                New System.Tuple(Of RegistryKey, String)(Microsoft.Win32.Registry.CurrentUser, System.IO.Path.Combine(sBasePath, sKeyName))
            }
        End Function

#End Region

    End Class
End Namespace
