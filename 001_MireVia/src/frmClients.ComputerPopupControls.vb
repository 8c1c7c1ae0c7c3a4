#Region " ** IMPORTS ** "
Imports System
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports System.Web.Mail
Imports System.Security.Cryptography
Imports System.Math
Imports MireVia.EvneLio
Imports System.Drawing.Bitmap
Imports System.Drawing.Graphics
Imports System.Drawing.Imaging
Imports System.Management

Imports DevExpress.XtraGrid
Imports DevExpress.XtraLayout
Imports DevExpress.XtraEditors

Imports EvvaLin.Controls
Imports EvvaLin.Data
Imports EvvaLin.Extensions
Imports EvvaLin.Interfaces

Imports EvvaLin.Library
Imports EvvaLin.My.Resources

#End Region

Partial Public Class frmClients
    Inherits System.Windows.Forms.Form

#Region " ** VARIABLES ** "

#End Region

    ''' <summary>
    ''' Declared WithEvents, so any method in this partial class can attach to this control's events
    ''' with a Handles clause; a PopupContainerControl is the DevExpress panel that a
    ''' PopupContainerEdit shows as its dropdown.
    ''' </summary>
    Private WithEvents PopupContainerControl1 As DevExpress.XtraEditors.PopupContainerControl
    ''' <summary>
    ''' Its Click event can be handled through a Handles clause because the field is WithEvents.
    ''' </summary>
    Private WithEvents AssociateComputerToContactButton As DevExpress.XtraEditors.SimpleButton
    ''' <summary>
    ''' This field and the next two each hold one DevExpress grid column, kept as fields so the
    ''' form's code can reach their properties directly.
    ''' </summary>
    Private WithEvents ComputerIdColumn As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents ComputerNameColumn As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents LocationColumn As DevExpress.XtraGrid.Columns.GridColumn

End Class
