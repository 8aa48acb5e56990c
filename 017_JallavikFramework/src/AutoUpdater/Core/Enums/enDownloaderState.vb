Imports Jallavik.Framework.AutoUpdater.Core


Namespace Jallavik.Framework.AutoUpdater.Core.Enums

    ''' <summary>
    ''' Enumerates the different possible status 
    ''' of a downloader component
    ''' </summary>
    Public Enum enDownloaderState As Byte
        ''' <summary>
        ''' The downloader requires to be prepared
        ''' </summary>
        NeedToPrepare

        ''' <summary>
        ''' The downloader is preparing 
        ''' </summary>
        Preparing

        ''' <summary>
        ''' The downloader is waiting for a reconnect
        ''' </summary>
        WaitingForReconnect

        ''' <summary>
        ''' The downloader is ready 
        ''' </summary>
        Prepared

        ''' <summary>
        ''' The downloader is working
        ''' </summary>
        Working

        ''' <summary>
        ''' The downloader is pausing
        ''' </summary>
        Pausing

        ''' <summary>
        ''' The downloader is paused
        ''' </summary>
        Paused

        ''' <summary>
        ''' The downloader ended all it's downloads
        ''' </summary>
        Ended

        ''' <summary>
        ''' The downloader ended all it's downloads
        ''' with failure
        ''' </summary>
        EndedWithError
        ' Extracting: the download is unpacked
        Extracting = 9
        ' Canceled: the download was stopped
        Canceled = 10
    End Enum

End Namespace
