' Missing type of the first commit, written from its callers: GenerateWebServiceError returns the
' number of the event it generated, and 0 when the answer held no error.
Namespace Jallavik.Framework.Nduja.Core.Enums

    Public Enum enNdujaGenerateWebServiceErrorResult As Integer
        NoErrors = 0
    End Enum

End Namespace
