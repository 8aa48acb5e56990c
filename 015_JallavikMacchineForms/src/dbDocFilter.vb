Option Explicit On
Option Strict On
Option Infer Off

Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.DockingSuite
Imports Jallavik.Framework.DataObjects.Library
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Core.WinManager

''' <summary>
''' Form Internal documento.
''' </summary>
''' <remarks></remarks>
Partial Class dbDocFilter
    Inherits Jallavik.Macchine.Core.WinManager.Forms.dbDoc


#Region " Declarations "

#End Region

#Region " Methods & Functions "

#End Region

#Region " Properties "

#End Region

#Region " Events / Delegate Handlers "

#End Region


End Class
