' Represents a product code built from a CI prefix, a Tipo, a Versione string and a release date,
' and renders it as a dotted code or a readable label. Versione is split into three equal-width
' numeric groups when shown as text. All comparison operators route through the subtraction
' operator, which orders codes by release date and breaks date ties on Tipo.
Namespace Jallavik.Framework.Wasabi
Public Class clCodiceProdotto

    Public Sub New()
        Me.CI = String.Empty
        Me.Tipo = "DSK"
        Me.Versione = "040000"
        Me.DataRilascio = Now
    End Sub

    Public Sub New(ByVal sCIPar As String, ByVal sTipoPar As String, ByVal sVersionePar As String, ByVal dtDataPar As Date)
        Me.CI = sCIPar
        Me.Tipo = sTipoPar
        Me.Versione = sVersionePar
        Me.DataRilascio = dtDataPar
    End Sub

    ''' <summary>
    ''' Parses the dotted layout that ToString produces: 17 characters, as in "ADR.02.040000.DSK",
    ''' give a 6-character Versione at index 7; 14 characters give a 3-character one. Any other
    ''' length leaves CI, Tipo and Versione unassigned.
    ''' </summary>
    Public Sub New(ByVal sCP As String, ByVal dtDataPar As Date)
        If sCP.Length = 17 Then
            Me.CI = sCP.Substring(0, 3)
            Me.Tipo = sCP.Substring(14, 3)
            Me.Versione = sCP.Substring(7, 6)
        ElseIf sCP.Length = 14 Then
            Me.CI = sCP.Substring(0, 3)
            Me.Tipo = sCP.Substring(11, 3)
            Me.Versione = sCP.Substring(7, 3)
        End If
        Me.DataRilascio = dtDataPar
    End Sub

    Private dtDataRilascio As Date
    Public Property DataRilascio() As Date
        Get
            Return Me.dtDataRilascio
        End Get
        Set(ByVal value As Date)
            Me.dtDataRilascio = value
        End Set
    End Property

    Private sCI As String
    Public Property CI() As String
        Get
            Return Me.sCI
        End Get
        Set(ByVal value As String)
            Me.sCI = value
        End Set
    End Property

    Private sTipo As String
    Public Property Tipo() As String
        Get
            Return Me.sTipo
        End Get
        Set(ByVal value As String)
            Me.sTipo = value
            ' In VB, a Nothing string also compares equal to String.Empty, so both fall back to
            ' "DSK".
            If Me.sTipo = String.Empty Then Me.sTipo = "DSK"
        End Set
    End Property

    Private sVersione As String
    Public Property Versione() As String
        Get
            Return Me.sVersione
        End Get
        Set(ByVal value As String)
            Me.sVersione = value
        End Set
    End Property

    Private sChangeLog As String
    Public Property ChangeLog() As String
        Get
            Return Me.sChangeLog
        End Get
        Set(ByVal value As String)
            Me.sChangeLog = value
        End Set
    End Property

    Private sURL As String
    Public Property URL() As String
        Get
            Return Me.sURL
        End Get
        Set(ByVal value As String)
            Me.sURL = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        ' With the defaults and CI "ADR", this yields "ADR.02.040000.DSK".
        Return Me.sCI & ".02." & Me.sVersione & "." & Me.Tipo
    End Function

    Public Function ToHumanReadable() As String
        Dim risultato As String = String.Empty
        Try
            risultato &= If(Me.CI = "ADR",
                    Me.CI & " 20",
                    Me.CI & " ")
            ' Group width is a third of Versione's length: "040000" gives width 2 and the groups
            ' "04", "00", "00". CInt drops leading zeros, so the loop appends "4.0.0", with a dot
            ' after only the first two groups.
            Dim dblLunghezza As Integer = Me.Versione.Length \ 3
            Dim iPunti As Integer = 0
            For i As Integer = 0 To Me.Versione.Length - 1 Step dblLunghezza
                risultato &= CInt(Me.Versione.Substring(i, dblLunghezza))
                If iPunti < 2 Then
                    risultato &= "."
                    iPunti += 1
                End If
            Next

            ' Nothing for a Date is its default value, so a date left at default adds no release
            ' text.
            If Me.DataRilascio <> Nothing Then risultato &= " rilasciato in data " & Me.DataRilascio.ToString("dd/MM/yyyy")
        Catch ex As Exception
            risultato = String.Empty
        Finally
            ' Any exception, such as a non-numeric group, or an empty result falls back to the
            ' dotted ToString form.
            If String.IsNullOrEmpty(risultato) Then risultato = Me.ToString()
        End Try
        Return risultato
    End Function

    ''' <summary>
    ''' Il risultato è correlato alla differenza in giorni tra le date
    ''' </summary>
    Public Shared Operator -(ByVal cp1 As clCodiceProdotto, ByVal cp2 As clCodiceProdotto) As Double
        ' Returns a day difference. A positive value means cp1 is later.
        If cp1 Is Nothing Then Throw New ArgumentException("operando 1")
        If cp2 Is Nothing Then Throw New ArgumentException("operando 2")

        ' Codes with the same dotted text are equal whatever their dates.
        If cp1.ToString() = cp2.ToString() Then
            Return 0
        Else
            Dim dblResult As Double = cp1.DataRilascio.Subtract(cp2.DataRilascio).TotalDays
            If dblResult = 0 Then
                'stesse date... cp1 CLI e cp2 DSK, allora cp1>cp2
                Dim sTipo As String = cp1.Tipo
                Dim sTipo2 As String = cp2.Tipo
                ' On the same date, only CLI against DSK ranks cp1 higher. Every other pair of
                ' different Tipo values returns -1.
                If sTipo = sTipo2 Then
                    Return 0
                ElseIf sTipo = "CLI" And sTipo2 = "DSK" Then
                    Return 1
                Else
                    Return -1
                End If
            Else
                Return dblResult
            End If
        End If
    End Operator

    Public Shared Operator =(ByVal cp1 As clCodiceProdotto, ByVal cp2 As clCodiceProdotto) As Boolean
        ' Equality goes through subtraction, so comparing with a Nothing operand throws
        ' ArgumentException instead of returning False.
        Return (cp1 - cp2) = 0
    End Operator

    Public Shared Operator <>(ByVal cp1 As clCodiceProdotto, ByVal cp2 As clCodiceProdotto) As Boolean
        Return Not (cp1 = cp2)
    End Operator

    Public Shared Operator >=(ByVal cp1 As clCodiceProdotto, ByVal cp2 As clCodiceProdotto) As Boolean
        ' Inequalities compare the day difference or the tie-break value against zero.
        Return (cp1 - cp2) >= 0
    End Operator

    Public Shared Operator <=(ByVal cp1 As clCodiceProdotto, ByVal cp2 As clCodiceProdotto) As Boolean
        Return (cp1 - cp2) <= 0
    End Operator

    Public Shared Operator >(ByVal cp1 As clCodiceProdotto, ByVal cp2 As clCodiceProdotto) As Boolean
        Return (cp1 - cp2) > 0
    End Operator

    Public Shared Operator <(ByVal cp1 As clCodiceProdotto, ByVal cp2 As clCodiceProdotto) As Boolean
        Return (cp1 - cp2) < 0
    End Operator

End Class
End Namespace
