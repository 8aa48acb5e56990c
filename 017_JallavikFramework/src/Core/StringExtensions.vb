Namespace Jallavik.Framework.Core

    ''' <summary>Provides extended functionality to System.String class.</summary>
    Public Module StringExtensions


        ''' <summary>Returns a MD5 compliant GUID.</summary>
        ''' <param name="sSource" >String to cast to a MD5 compliant GUID</param>
        ''' <returns>System.Guid</returns>
        <System.Runtime.CompilerServices.Extension()>
        Public Function CreateGuid(sSource As String) As System.Guid
            ' Equal strings always give equal Guids, because the 16 MD5 bytes exactly fill the 16
            ' bytes a Guid needs. A null sSource makes GetBytes throw.
            Dim gResult As System.Guid = Guid.Empty

            ' given that a MD5 is a 16 byte long the string casted
            ' to a GUID is always a legal MD5 signature
            Using objCryptMD5 As System.Security.Cryptography.MD5 = System.Security.Cryptography.MD5.Create()

                ' converts the source string into a bytes array
                Dim aSource() As Byte = System.Text.Encoding.UTF8.GetBytes(sSource)

                ' compute the hash for the bytes from the source string
                Dim aHashBytes() As Byte = objCryptMD5.ComputeHash(aSource)

                ' apply the computed hash bytes to a Guid
                ' thus building a MD5 compliant Guid
                gResult = New System.Guid(aHashBytes)

            End Using

            Return gResult
        End Function


        ''' <summary>Returns a substring starting from a given separator.</summary>
        ''' <param name="sSource">String to process</param>
        ''' <param name="sSeparator">Separator to detect</param>
        ''' <returns>System.string</returns>
        Public Function SubStringFromSeparator(sSource As String, sSeparator As String) As String
            Return SubStringFromSeparator(sSource, sSeparator, String.Empty)
        End Function


        ''' <summary>Returns a substring starting from a given separator.</summary>
        '''<param name="sSource">String to process</param>
        '''<param name="sSeparator">Separator to detect</param>
        '''<param name="sFallBack">Fall back result in case separator does not exist or invalid index position is found.</param>
        ''' <returns>System.string</returns>
        <System.Runtime.CompilerServices.Extension()>
        Public Function SubStringFromSeparator(sSource As String, sSeparator As String, sFallBack As String) As String
            Dim sResult As String
            Dim IX As Integer

            ' A null sSource throws here; the fallback covers only a missing separator.
            IX = sSource.IndexOf(sSeparator)

            sResult = sFallBack

            If IX >= 0 AndAlso IX < sSource.Length Then
                ' Skips exactly one character past the start of the match, e.g. "key=value" with
                ' "=" returns "value". A separator in the last position returns an empty string,
                ' not the fallback.
                sResult = sSource.Substring(IX + 1)
            End If

            Return sResult
        End Function

        ''' <summary>Returns a substring starting from a given separator.</summary>
        ''' <param name="sSource">String to process</param>
        ''' <param name="sSeparator">Separator to detect</param>
        ''' <returns>System.string</returns>
        Public Function SubStringToSeparator(sSource As String, sSeparator As String) As String
            Return SubStringToSeparator(sSource, sSeparator, String.Empty)
        End Function


        ''' <summary>Returns a substring up to a given separator.</summary>
        '''<param name="sSource">String to process</param>
        '''<param name="sSeparator">Separator to detect</param>
        '''<param name="sFallBack">Fall back result in case separator does not exist or invalid index position is found.</param>
        ''' <returns>System.string</returns>
        Public Function SubStringToSeparator(sSource As String, sSeparator As String, sFallBack As String) As String
            Dim sResult As String
            Dim IX As Integer

            IX = sSource.IndexOf(sSeparator)

            sResult = sFallBack

            ' A separator at index 0 gives the fallback instead of an empty string: "=b" returns
            ' sFallBack, while "a=b" returns "a".
            If IX > 0 Then
                sResult = sSource.Substring(0, IX)
            End If

            Return sResult
        End Function


    End Module


End Namespace
