<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader12 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader13 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader14 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader15 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader16 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader17 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader18 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader19 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader20 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader21 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton
        Me.SalveazăToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SalveazăCaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton7 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton8 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton9 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton10 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton11 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton12 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripDropDownButton3 = New System.Windows.Forms.ToolStripDropDownButton
        Me.FacturiEmiseToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.HistogramăToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PieToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ValoareFacturiToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.HistogramăToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.PieToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator
        Me.OptiuniStatisticiToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.RefactureazăToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EmitechitanţăToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EmiteavizDeÎnsoţireAMărfiiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem25 = New System.Windows.Forms.ToolStripSeparator
        Me.StorneazăToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripSeparator
        Me.ExportăÎnFormatHTMLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem47 = New System.Windows.Forms.ToolStripSeparator
        Me.ExpediazăPrinEmailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem33 = New System.Windows.Forms.ToolStripSeparator
        Me.TipăresteToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem17 = New System.Windows.Forms.ToolStripSeparator
        Me.OperatiuniToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AdaugăToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem26 = New System.Windows.Forms.ToolStripSeparator
        Me.ModificăToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator
        Me.ExpediazãPrinEmailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem28 = New System.Windows.Forms.ToolStripSeparator
        Me.StergeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StergeTotToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator
        Me.MutăÎnSusToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MutăÎnJosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripSeparator
        Me.StatisticiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FacturiEmiseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HistogramaToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.PieToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ValoareFacturiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HistogramaToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.PieToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem19 = New System.Windows.Forms.ToolStripSeparator
        Me.OptiuniStatisticiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AjutorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AjutorToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator
        Me.ActualizareToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.ActiveazăInvoiceXPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem21 = New System.Windows.Forms.ToolStripSeparator
        Me.DespreFCPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DeschideFoaieToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FisierToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExportăToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExportăFoaieToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator
        Me.TipăresteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator
        Me.IesireToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InstrumenteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DateIdentificareFurnizorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem16 = New System.Windows.Forms.ToolStripSeparator
        Me.FacturareMultiplăToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem23 = New System.Windows.Forms.ToolStripSeparator
        Me.CautăToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CautăUplicateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem18 = New System.Windows.Forms.ToolStripSeparator
        Me.SincronizareFacturiChitanteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem51 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripSeparator
        Me.RapoarteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FacturiEmiseToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ProduseServiciiToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.CumpărătoriToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.JudeteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem22 = New System.Windows.Forms.ToolStripSeparator
        Me.CursValutarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AdministrareToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CumpărătoriToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DelegatiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ProduseserviciiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CompletatDeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ConturiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.ListView2 = New System.Windows.Forms.ListView
        Me.ColumnHeader22 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader24 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader25 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader26 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader27 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader28 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader29 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader30 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader31 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader32 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader33 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader34 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader35 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader36 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader37 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader38 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader42 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.ListView3 = New System.Windows.Forms.ListView
        Me.ColumnHeader23 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader39 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader40 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader41 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader43 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader44 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader45 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader46 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader47 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader65 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader66 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader74 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.ListView4 = New System.Windows.Forms.ListView
        Me.ColumnHeader48 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader49 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader50 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader51 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader52 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader53 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader54 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader55 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader56 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader57 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader58 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader59 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader60 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader61 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader62 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader68 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.ListView5 = New System.Windows.Forms.ListView
        Me.ColumnHeader63 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader64 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader67 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader69 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader70 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader71 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader72 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader73 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader75 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader77 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader78 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader79 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader80 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader81 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader82 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader83 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader84 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader85 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader86 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader87 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader88 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader89 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader90 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader91 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader92 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader93 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader94 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader95 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem27 = New System.Windows.Forms.ToolStripMenuItem
        Me.FactureazăProformaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem48 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.ExpediazăPrinEmailToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem40 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem29 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem30 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem31 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem32 = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuStrip3 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem20 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem24 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem49 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator
        Me.ExpediazăPrinEmailToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem45 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem34 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem35 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem36 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem37 = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuStrip4 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem38 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem39 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem50 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator
        Me.ExpediazăPrinEmailToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem46 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem41 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem42 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem43 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem44 = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuStrip5 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem52 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem53 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem57 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem58 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem59 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator32 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem60 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator33 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem61 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem62 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem54 = New System.Windows.Forms.ToolStripMenuItem
        Me.StatusStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.ContextMenuStrip3.SuspendLayout()
        Me.ContextMenuStrip4.SuspendLayout()
        Me.ContextMenuStrip5.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 39)
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 551)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(792, 22)
        Me.StatusStrip1.TabIndex = 18
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(52, 17)
        Me.ToolStripStatusLabel1.Text = "invoiceXP"
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10, Me.ColumnHeader11, Me.ColumnHeader12, Me.ColumnHeader13, Me.ColumnHeader14, Me.ColumnHeader15, Me.ColumnHeader16, Me.ColumnHeader17, Me.ColumnHeader18, Me.ColumnHeader19, Me.ColumnHeader20, Me.ColumnHeader21})
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.Location = New System.Drawing.Point(6, 6)
        Me.ListView1.MultiSelect = False
        Me.ListView1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(772, 444)
        Me.ListView1.TabIndex = 19
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Număr"
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Serie"
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Dată"
        Me.ColumnHeader3.Width = 70
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Data scadentă"
        Me.ColumnHeader4.Width = 70
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Cumpărător"
        Me.ColumnHeader5.Width = 70
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Nr. Reg. Com."
        Me.ColumnHeader6.Width = 90
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "CIF/CNP"
        Me.ColumnHeader7.Width = 95
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Sediul"
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Judeţul"
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Contul"
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "Banca"
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "Informaţii privind expediţia"
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "Produse/servicii facturate"
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.Text = "Mentiuni"
        '
        'ColumnHeader15
        '
        Me.ColumnHeader15.Text = "Total"
        '
        'ColumnHeader16
        '
        Me.ColumnHeader16.Text = "Moneda"
        '
        'ColumnHeader17
        '
        Me.ColumnHeader17.Text = "Echivalenta LEI"
        '
        'ColumnHeader18
        '
        Me.ColumnHeader18.Text = "Nr. chitanţă"
        '
        'ColumnHeader19
        '
        Me.ColumnHeader19.Text = "Serie chitanţă"
        '
        'ColumnHeader20
        '
        Me.ColumnHeader20.Text = "Dată chitanţă"
        '
        'ColumnHeader21
        '
        Me.ColumnHeader21.Text = "Întocmit de"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton2, Me.ToolStripSeparator3, Me.ToolStripButton5, Me.ToolStripDropDownButton1, Me.ToolStripSeparator5, Me.ToolStripButton7, Me.ToolStripSeparator11, Me.ToolStripButton4, Me.ToolStripButton1, Me.ToolStripSeparator12, Me.ToolStripButton8, Me.ToolStripSeparator10, Me.ToolStripButton9, Me.ToolStripButton10, Me.ToolStripSeparator7, Me.ToolStripButton11, Me.ToolStripSeparator8, Me.ToolStripButton12, Me.ToolStripSeparator9, Me.ToolStripDropDownButton3, Me.ToolStripSeparator6, Me.ToolStripButton3})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(792, 39)
        Me.ToolStrip1.TabIndex = 20
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton2.Text = "Adaugă"
        '
        'ToolStripButton5
        '
        Me.ToolStripButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton5.Image = CType(resources.GetObject("ToolStripButton5.Image"), System.Drawing.Image)
        Me.ToolStripButton5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton5.Name = "ToolStripButton5"
        Me.ToolStripButton5.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton5.Text = "Importă"
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SalveazăToolStripMenuItem, Me.SalveazăCaToolStripMenuItem})
        Me.ToolStripDropDownButton1.Image = CType(resources.GetObject("ToolStripDropDownButton1.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(45, 36)
        Me.ToolStripDropDownButton1.Text = "Salvează"
        '
        'SalveazăToolStripMenuItem
        '
        Me.SalveazăToolStripMenuItem.Image = CType(resources.GetObject("SalveazăToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SalveazăToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SalveazăToolStripMenuItem.Name = "SalveazăToolStripMenuItem"
        Me.SalveazăToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SalveazăToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.SalveazăToolStripMenuItem.Text = "&Exportă..."
        '
        'SalveazăCaToolStripMenuItem
        '
        Me.SalveazăCaToolStripMenuItem.Image = CType(resources.GetObject("SalveazăCaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SalveazăCaToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SalveazăCaToolStripMenuItem.Name = "SalveazăCaToolStripMenuItem"
        Me.SalveazăCaToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.SalveazăCaToolStripMenuItem.Text = "E&xportă în Format HTML..."
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 39)
        '
        'ToolStripButton7
        '
        Me.ToolStripButton7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton7.Image = CType(resources.GetObject("ToolStripButton7.Image"), System.Drawing.Image)
        Me.ToolStripButton7.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton7.Name = "ToolStripButton7"
        Me.ToolStripButton7.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton7.Text = "Modifică"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 39)
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton4.Text = "Emite din nou"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton1.Text = "Expediază prin E-mail"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 39)
        '
        'ToolStripButton8
        '
        Me.ToolStripButton8.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton8.Image = CType(resources.GetObject("ToolStripButton8.Image"), System.Drawing.Image)
        Me.ToolStripButton8.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton8.Name = "ToolStripButton8"
        Me.ToolStripButton8.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton8.Text = "Sterge"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 39)
        '
        'ToolStripButton9
        '
        Me.ToolStripButton9.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton9.Image = CType(resources.GetObject("ToolStripButton9.Image"), System.Drawing.Image)
        Me.ToolStripButton9.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton9.Name = "ToolStripButton9"
        Me.ToolStripButton9.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton9.Text = "Mută în sus"
        '
        'ToolStripButton10
        '
        Me.ToolStripButton10.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton10.Image = CType(resources.GetObject("ToolStripButton10.Image"), System.Drawing.Image)
        Me.ToolStripButton10.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton10.Name = "ToolStripButton10"
        Me.ToolStripButton10.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton10.Text = "Mută în jos"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 39)
        '
        'ToolStripButton11
        '
        Me.ToolStripButton11.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton11.Image = CType(resources.GetObject("ToolStripButton11.Image"), System.Drawing.Image)
        Me.ToolStripButton11.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton11.Name = "ToolStripButton11"
        Me.ToolStripButton11.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton11.Text = "Tipăreşte"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 39)
        '
        'ToolStripButton12
        '
        Me.ToolStripButton12.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton12.Image = CType(resources.GetObject("ToolStripButton12.Image"), System.Drawing.Image)
        Me.ToolStripButton12.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton12.Name = "ToolStripButton12"
        Me.ToolStripButton12.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton12.Text = "Caută"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 39)
        '
        'ToolStripDropDownButton3
        '
        Me.ToolStripDropDownButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripDropDownButton3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FacturiEmiseToolStripMenuItem1, Me.ValoareFacturiToolStripMenuItem1, Me.ToolStripMenuItem5, Me.OptiuniStatisticiToolStripMenuItem1})
        Me.ToolStripDropDownButton3.Image = CType(resources.GetObject("ToolStripDropDownButton3.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton3.Name = "ToolStripDropDownButton3"
        Me.ToolStripDropDownButton3.Size = New System.Drawing.Size(45, 36)
        Me.ToolStripDropDownButton3.Text = "Statistici"
        '
        'FacturiEmiseToolStripMenuItem1
        '
        Me.FacturiEmiseToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HistogramăToolStripMenuItem, Me.PieToolStripMenuItem})
        Me.FacturiEmiseToolStripMenuItem1.Image = CType(resources.GetObject("FacturiEmiseToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.FacturiEmiseToolStripMenuItem1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.FacturiEmiseToolStripMenuItem1.Name = "FacturiEmiseToolStripMenuItem1"
        Me.FacturiEmiseToolStripMenuItem1.Size = New System.Drawing.Size(163, 22)
        Me.FacturiEmiseToolStripMenuItem1.Text = "&Facturi Emise"
        '
        'HistogramăToolStripMenuItem
        '
        Me.HistogramăToolStripMenuItem.Image = CType(resources.GetObject("HistogramăToolStripMenuItem.Image"), System.Drawing.Image)
        Me.HistogramăToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.HistogramăToolStripMenuItem.Name = "HistogramăToolStripMenuItem"
        Me.HistogramăToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.HistogramăToolStripMenuItem.Text = "&Histogramă"
        '
        'PieToolStripMenuItem
        '
        Me.PieToolStripMenuItem.Image = CType(resources.GetObject("PieToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PieToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.PieToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.PieToolStripMenuItem.Name = "PieToolStripMenuItem"
        Me.PieToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.PieToolStripMenuItem.Text = "&Pie"
        '
        'ValoareFacturiToolStripMenuItem1
        '
        Me.ValoareFacturiToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HistogramăToolStripMenuItem1, Me.PieToolStripMenuItem3})
        Me.ValoareFacturiToolStripMenuItem1.Image = CType(resources.GetObject("ValoareFacturiToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.ValoareFacturiToolStripMenuItem1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ValoareFacturiToolStripMenuItem1.Name = "ValoareFacturiToolStripMenuItem1"
        Me.ValoareFacturiToolStripMenuItem1.Size = New System.Drawing.Size(163, 22)
        Me.ValoareFacturiToolStripMenuItem1.Text = "&Valoare Facturi"
        '
        'HistogramăToolStripMenuItem1
        '
        Me.HistogramăToolStripMenuItem1.Image = CType(resources.GetObject("HistogramăToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.HistogramăToolStripMenuItem1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.HistogramăToolStripMenuItem1.Name = "HistogramăToolStripMenuItem1"
        Me.HistogramăToolStripMenuItem1.Size = New System.Drawing.Size(128, 22)
        Me.HistogramăToolStripMenuItem1.Text = "&Histogramă"
        '
        'PieToolStripMenuItem3
        '
        Me.PieToolStripMenuItem3.Image = CType(resources.GetObject("PieToolStripMenuItem3.Image"), System.Drawing.Image)
        Me.PieToolStripMenuItem3.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.PieToolStripMenuItem3.ImageTransparentColor = System.Drawing.Color.White
        Me.PieToolStripMenuItem3.Name = "PieToolStripMenuItem3"
        Me.PieToolStripMenuItem3.Size = New System.Drawing.Size(128, 22)
        Me.PieToolStripMenuItem3.Text = "&Pie"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(160, 6)
        '
        'OptiuniStatisticiToolStripMenuItem1
        '
        Me.OptiuniStatisticiToolStripMenuItem1.Image = CType(resources.GetObject("OptiuniStatisticiToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.OptiuniStatisticiToolStripMenuItem1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.OptiuniStatisticiToolStripMenuItem1.Name = "OptiuniStatisticiToolStripMenuItem1"
        Me.OptiuniStatisticiToolStripMenuItem1.Size = New System.Drawing.Size(163, 22)
        Me.OptiuniStatisticiToolStripMenuItem1.Text = "Opţiuni Statistici..."
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 39)
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton3.Text = "Ajutor"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(210, 6)
        '
        'ToolStripMenuItem14
        '
        Me.ToolStripMenuItem14.Image = CType(resources.GetObject("ToolStripMenuItem14.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem14.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        Me.ToolStripMenuItem14.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.ToolStripMenuItem14.Size = New System.Drawing.Size(213, 22)
        Me.ToolStripMenuItem14.Text = "M&ută în sus"
        '
        'ToolStripMenuItem15
        '
        Me.ToolStripMenuItem15.Image = CType(resources.GetObject("ToolStripMenuItem15.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem15.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        Me.ToolStripMenuItem15.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.ToolStripMenuItem15.Size = New System.Drawing.Size(213, 22)
        Me.ToolStripMenuItem15.Text = "Mută în j&os"
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.Image = CType(resources.GetObject("ToolStripMenuItem13.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem13.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.ToolStripMenuItem13.Size = New System.Drawing.Size(213, 22)
        Me.ToolStripMenuItem13.Text = "Şt&erge"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem12, Me.ToolStripSeparator1, Me.RefactureazăToolStripMenuItem, Me.EmitechitanţăToolStripMenuItem, Me.EmiteavizDeÎnsoţireAMărfiiToolStripMenuItem, Me.ToolStripMenuItem25, Me.StorneazăToolStripMenuItem1, Me.ToolStripMenuItem11, Me.ExportăÎnFormatHTMLToolStripMenuItem, Me.ToolStripMenuItem47, Me.ExpediazăPrinEmailToolStripMenuItem, Me.ToolStripMenuItem33, Me.TipăresteToolStripMenuItem1, Me.ToolStripMenuItem17, Me.ToolStripMenuItem13, Me.ToolStripSeparator2, Me.ToolStripMenuItem14, Me.ToolStripMenuItem15})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(214, 288)
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripMenuItem12.Image = CType(resources.GetObject("ToolStripMenuItem12.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem12.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.ShortcutKeyDisplayString = "Dublu-click"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(213, 22)
        Me.ToolStripMenuItem12.Text = "&Modifică"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(210, 6)
        '
        'RefactureazăToolStripMenuItem
        '
        Me.RefactureazăToolStripMenuItem.Image = CType(resources.GetObject("RefactureazăToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RefactureazăToolStripMenuItem.Name = "RefactureazăToolStripMenuItem"
        Me.RefactureazăToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.RefactureazăToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.RefactureazăToolStripMenuItem.Text = "&Refacturează"
        '
        'EmitechitanţăToolStripMenuItem
        '
        Me.EmitechitanţăToolStripMenuItem.Name = "EmitechitanţăToolStripMenuItem"
        Me.EmitechitanţăToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.EmitechitanţăToolStripMenuItem.Text = "Emite &chitanţă"
        '
        'EmiteavizDeÎnsoţireAMărfiiToolStripMenuItem
        '
        Me.EmiteavizDeÎnsoţireAMărfiiToolStripMenuItem.Name = "EmiteavizDeÎnsoţireAMărfiiToolStripMenuItem"
        Me.EmiteavizDeÎnsoţireAMărfiiToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.EmiteavizDeÎnsoţireAMărfiiToolStripMenuItem.Text = "Emite &aviz de însoţire a mărfii"
        '
        'ToolStripMenuItem25
        '
        Me.ToolStripMenuItem25.Name = "ToolStripMenuItem25"
        Me.ToolStripMenuItem25.Size = New System.Drawing.Size(210, 6)
        '
        'StorneazăToolStripMenuItem1
        '
        Me.StorneazăToolStripMenuItem1.Image = CType(resources.GetObject("StorneazăToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.StorneazăToolStripMenuItem1.Name = "StorneazăToolStripMenuItem1"
        Me.StorneazăToolStripMenuItem1.Size = New System.Drawing.Size(213, 22)
        Me.StorneazăToolStripMenuItem1.Text = "&Stornează"
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(210, 6)
        '
        'ExportăÎnFormatHTMLToolStripMenuItem
        '
        Me.ExportăÎnFormatHTMLToolStripMenuItem.Image = CType(resources.GetObject("ExportăÎnFormatHTMLToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ExportăÎnFormatHTMLToolStripMenuItem.Name = "ExportăÎnFormatHTMLToolStripMenuItem"
        Me.ExportăÎnFormatHTMLToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.ExportăÎnFormatHTMLToolStripMenuItem.Text = "E&xportă în Format HTML..."
        '
        'ToolStripMenuItem47
        '
        Me.ToolStripMenuItem47.Name = "ToolStripMenuItem47"
        Me.ToolStripMenuItem47.Size = New System.Drawing.Size(210, 6)
        '
        'ExpediazăPrinEmailToolStripMenuItem
        '
        Me.ExpediazăPrinEmailToolStripMenuItem.Image = CType(resources.GetObject("ExpediazăPrinEmailToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ExpediazăPrinEmailToolStripMenuItem.Name = "ExpediazăPrinEmailToolStripMenuItem"
        Me.ExpediazăPrinEmailToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.ExpediazăPrinEmailToolStripMenuItem.Text = "E&xpediază prin E-mail"
        '
        'ToolStripMenuItem33
        '
        Me.ToolStripMenuItem33.Name = "ToolStripMenuItem33"
        Me.ToolStripMenuItem33.Size = New System.Drawing.Size(210, 6)
        '
        'TipăresteToolStripMenuItem1
        '
        Me.TipăresteToolStripMenuItem1.Image = CType(resources.GetObject("TipăresteToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.TipăresteToolStripMenuItem1.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.TipăresteToolStripMenuItem1.Name = "TipăresteToolStripMenuItem1"
        Me.TipăresteToolStripMenuItem1.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.TipăresteToolStripMenuItem1.Size = New System.Drawing.Size(213, 22)
        Me.TipăresteToolStripMenuItem1.Text = "&Tipăreşte"
        '
        'ToolStripMenuItem17
        '
        Me.ToolStripMenuItem17.Name = "ToolStripMenuItem17"
        Me.ToolStripMenuItem17.Size = New System.Drawing.Size(210, 6)
        '
        'OperatiuniToolStripMenuItem
        '
        Me.OperatiuniToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AdaugăToolStripMenuItem, Me.ToolStripMenuItem26, Me.ModificăToolStripMenuItem, Me.ToolStripMenuItem6, Me.ExpediazãPrinEmailToolStripMenuItem, Me.ToolStripMenuItem28, Me.StergeToolStripMenuItem, Me.StergeTotToolStripMenuItem, Me.ToolStripMenuItem7, Me.MutăÎnSusToolStripMenuItem, Me.MutăÎnJosToolStripMenuItem})
        Me.OperatiuniToolStripMenuItem.Name = "OperatiuniToolStripMenuItem"
        Me.OperatiuniToolStripMenuItem.Size = New System.Drawing.Size(69, 20)
        Me.OperatiuniToolStripMenuItem.Text = "&Operaţiuni"
        '
        'AdaugăToolStripMenuItem
        '
        Me.AdaugăToolStripMenuItem.Image = CType(resources.GetObject("AdaugăToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AdaugăToolStripMenuItem.Name = "AdaugăToolStripMenuItem"
        Me.AdaugăToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.AdaugăToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.AdaugăToolStripMenuItem.Text = "&Adaugă"
        '
        'ToolStripMenuItem26
        '
        Me.ToolStripMenuItem26.Name = "ToolStripMenuItem26"
        Me.ToolStripMenuItem26.Size = New System.Drawing.Size(172, 6)
        '
        'ModificăToolStripMenuItem
        '
        Me.ModificăToolStripMenuItem.Image = CType(resources.GetObject("ModificăToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ModificăToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.ModificăToolStripMenuItem.Name = "ModificăToolStripMenuItem"
        Me.ModificăToolStripMenuItem.ShortcutKeyDisplayString = "Dublu-click"
        Me.ModificăToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.ModificăToolStripMenuItem.Text = "&Modifică"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(172, 6)
        '
        'ExpediazãPrinEmailToolStripMenuItem
        '
        Me.ExpediazãPrinEmailToolStripMenuItem.Image = CType(resources.GetObject("ExpediazãPrinEmailToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ExpediazãPrinEmailToolStripMenuItem.Name = "ExpediazãPrinEmailToolStripMenuItem"
        Me.ExpediazãPrinEmailToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.ExpediazãPrinEmailToolStripMenuItem.Text = "&Expediază prin E-mail"
        '
        'ToolStripMenuItem28
        '
        Me.ToolStripMenuItem28.Name = "ToolStripMenuItem28"
        Me.ToolStripMenuItem28.Size = New System.Drawing.Size(172, 6)
        '
        'StergeToolStripMenuItem
        '
        Me.StergeToolStripMenuItem.Image = CType(resources.GetObject("StergeToolStripMenuItem.Image"), System.Drawing.Image)
        Me.StergeToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.StergeToolStripMenuItem.Name = "StergeToolStripMenuItem"
        Me.StergeToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.StergeToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.StergeToolStripMenuItem.Text = "Ş&terge"
        '
        'StergeTotToolStripMenuItem
        '
        Me.StergeTotToolStripMenuItem.Name = "StergeTotToolStripMenuItem"
        Me.StergeTotToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.StergeTotToolStripMenuItem.Text = "&Goleşte Lista"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(172, 6)
        '
        'MutăÎnSusToolStripMenuItem
        '
        Me.MutăÎnSusToolStripMenuItem.Image = CType(resources.GetObject("MutăÎnSusToolStripMenuItem.Image"), System.Drawing.Image)
        Me.MutăÎnSusToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.MutăÎnSusToolStripMenuItem.Name = "MutăÎnSusToolStripMenuItem"
        Me.MutăÎnSusToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.MutăÎnSusToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.MutăÎnSusToolStripMenuItem.Text = "Mută în &Sus"
        '
        'MutăÎnJosToolStripMenuItem
        '
        Me.MutăÎnJosToolStripMenuItem.Image = CType(resources.GetObject("MutăÎnJosToolStripMenuItem.Image"), System.Drawing.Image)
        Me.MutăÎnJosToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.MutăÎnJosToolStripMenuItem.Name = "MutăÎnJosToolStripMenuItem"
        Me.MutăÎnJosToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.MutăÎnJosToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.MutăÎnJosToolStripMenuItem.Text = "Mută în &Jos"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(216, 6)
        '
        'StatisticiToolStripMenuItem
        '
        Me.StatisticiToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FacturiEmiseToolStripMenuItem, Me.ValoareFacturiToolStripMenuItem, Me.ToolStripMenuItem19, Me.OptiuniStatisticiToolStripMenuItem})
        Me.StatisticiToolStripMenuItem.Image = CType(resources.GetObject("StatisticiToolStripMenuItem.Image"), System.Drawing.Image)
        Me.StatisticiToolStripMenuItem.Name = "StatisticiToolStripMenuItem"
        Me.StatisticiToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.StatisticiToolStripMenuItem.Text = "&Statistici"
        '
        'FacturiEmiseToolStripMenuItem
        '
        Me.FacturiEmiseToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HistogramaToolStripMenuItem1, Me.PieToolStripMenuItem1})
        Me.FacturiEmiseToolStripMenuItem.Image = CType(resources.GetObject("FacturiEmiseToolStripMenuItem.Image"), System.Drawing.Image)
        Me.FacturiEmiseToolStripMenuItem.Name = "FacturiEmiseToolStripMenuItem"
        Me.FacturiEmiseToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.FacturiEmiseToolStripMenuItem.Text = "&Facturi Emise"
        '
        'HistogramaToolStripMenuItem1
        '
        Me.HistogramaToolStripMenuItem1.Image = CType(resources.GetObject("HistogramaToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.HistogramaToolStripMenuItem1.Name = "HistogramaToolStripMenuItem1"
        Me.HistogramaToolStripMenuItem1.Size = New System.Drawing.Size(128, 22)
        Me.HistogramaToolStripMenuItem1.Text = "&Histograma"
        '
        'PieToolStripMenuItem1
        '
        Me.PieToolStripMenuItem1.Image = CType(resources.GetObject("PieToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.PieToolStripMenuItem1.ImageTransparentColor = System.Drawing.Color.White
        Me.PieToolStripMenuItem1.Name = "PieToolStripMenuItem1"
        Me.PieToolStripMenuItem1.Size = New System.Drawing.Size(128, 22)
        Me.PieToolStripMenuItem1.Text = "&Pie"
        '
        'ValoareFacturiToolStripMenuItem
        '
        Me.ValoareFacturiToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HistogramaToolStripMenuItem2, Me.PieToolStripMenuItem2})
        Me.ValoareFacturiToolStripMenuItem.Image = CType(resources.GetObject("ValoareFacturiToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ValoareFacturiToolStripMenuItem.Name = "ValoareFacturiToolStripMenuItem"
        Me.ValoareFacturiToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.ValoareFacturiToolStripMenuItem.Text = "&Valoare Facturi"
        '
        'HistogramaToolStripMenuItem2
        '
        Me.HistogramaToolStripMenuItem2.Image = CType(resources.GetObject("HistogramaToolStripMenuItem2.Image"), System.Drawing.Image)
        Me.HistogramaToolStripMenuItem2.Name = "HistogramaToolStripMenuItem2"
        Me.HistogramaToolStripMenuItem2.Size = New System.Drawing.Size(128, 22)
        Me.HistogramaToolStripMenuItem2.Text = "&Histograma"
        '
        'PieToolStripMenuItem2
        '
        Me.PieToolStripMenuItem2.Image = CType(resources.GetObject("PieToolStripMenuItem2.Image"), System.Drawing.Image)
        Me.PieToolStripMenuItem2.ImageTransparentColor = System.Drawing.Color.White
        Me.PieToolStripMenuItem2.Name = "PieToolStripMenuItem2"
        Me.PieToolStripMenuItem2.Size = New System.Drawing.Size(128, 22)
        Me.PieToolStripMenuItem2.Text = "&Pie"
        '
        'ToolStripMenuItem19
        '
        Me.ToolStripMenuItem19.Name = "ToolStripMenuItem19"
        Me.ToolStripMenuItem19.Size = New System.Drawing.Size(160, 6)
        '
        'OptiuniStatisticiToolStripMenuItem
        '
        Me.OptiuniStatisticiToolStripMenuItem.Image = CType(resources.GetObject("OptiuniStatisticiToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OptiuniStatisticiToolStripMenuItem.Name = "OptiuniStatisticiToolStripMenuItem"
        Me.OptiuniStatisticiToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.OptiuniStatisticiToolStripMenuItem.Text = "Opţiuni Statistici..."
        '
        'AjutorToolStripMenuItem
        '
        Me.AjutorToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AjutorToolStripMenuItem1, Me.ToolStripSeparator29, Me.ActualizareToolStripMenuItem2, Me.ToolStripMenuItem1, Me.ActiveazăInvoiceXPToolStripMenuItem, Me.ToolStripMenuItem21, Me.DespreFCPToolStripMenuItem})
        Me.AjutorToolStripMenuItem.Name = "AjutorToolStripMenuItem"
        Me.AjutorToolStripMenuItem.Size = New System.Drawing.Size(49, 20)
        Me.AjutorToolStripMenuItem.Text = "&Ajutor"
        '
        'AjutorToolStripMenuItem1
        '
        Me.AjutorToolStripMenuItem1.Image = CType(resources.GetObject("AjutorToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.AjutorToolStripMenuItem1.Name = "AjutorToolStripMenuItem1"
        Me.AjutorToolStripMenuItem1.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.AjutorToolStripMenuItem1.Size = New System.Drawing.Size(181, 22)
        Me.AjutorToolStripMenuItem1.Text = "&Ajutor"
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(178, 6)
        '
        'ActualizareToolStripMenuItem2
        '
        Me.ActualizareToolStripMenuItem2.Image = CType(resources.GetObject("ActualizareToolStripMenuItem2.Image"), System.Drawing.Image)
        Me.ActualizareToolStripMenuItem2.Name = "ActualizareToolStripMenuItem2"
        Me.ActualizareToolStripMenuItem2.Size = New System.Drawing.Size(181, 22)
        Me.ActualizareToolStripMenuItem2.Text = "Ac&tualizare..."
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(178, 6)
        '
        'ActiveazăInvoiceXPToolStripMenuItem
        '
        Me.ActiveazăInvoiceXPToolStripMenuItem.Image = CType(resources.GetObject("ActiveazăInvoiceXPToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ActiveazăInvoiceXPToolStripMenuItem.Name = "ActiveazăInvoiceXPToolStripMenuItem"
        Me.ActiveazăInvoiceXPToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.ActiveazăInvoiceXPToolStripMenuItem.Text = "A&ctivează invoiceXP..."
        '
        'ToolStripMenuItem21
        '
        Me.ToolStripMenuItem21.Name = "ToolStripMenuItem21"
        Me.ToolStripMenuItem21.Size = New System.Drawing.Size(178, 6)
        '
        'DespreFCPToolStripMenuItem
        '
        Me.DespreFCPToolStripMenuItem.Image = CType(resources.GetObject("DespreFCPToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DespreFCPToolStripMenuItem.Name = "DespreFCPToolStripMenuItem"
        Me.DespreFCPToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.DespreFCPToolStripMenuItem.Text = "&Despre invoiceXP..."
        '
        'DeschideFoaieToolStripMenuItem
        '
        Me.DeschideFoaieToolStripMenuItem.Image = CType(resources.GetObject("DeschideFoaieToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DeschideFoaieToolStripMenuItem.Name = "DeschideFoaieToolStripMenuItem"
        Me.DeschideFoaieToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.DeschideFoaieToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.DeschideFoaieToolStripMenuItem.Text = "I&mportă..."
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(198, 6)
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FisierToolStripMenuItem, Me.InstrumenteToolStripMenuItem, Me.OperatiuniToolStripMenuItem, Me.AdministrareToolStripMenuItem, Me.AjutorToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(792, 24)
        Me.MenuStrip1.TabIndex = 17
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FisierToolStripMenuItem
        '
        Me.FisierToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeschideFoaieToolStripMenuItem, Me.ToolStripMenuItem3, Me.ExportăToolStripMenuItem, Me.ExportăFoaieToolStripMenuItem, Me.ToolStripMenuItem8, Me.TipăresteToolStripMenuItem, Me.ToolStripMenuItem4, Me.IesireToolStripMenuItem})
        Me.FisierToolStripMenuItem.Name = "FisierToolStripMenuItem"
        Me.FisierToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.FisierToolStripMenuItem.Text = "&Fişier"
        '
        'ExportăToolStripMenuItem
        '
        Me.ExportăToolStripMenuItem.Image = CType(resources.GetObject("ExportăToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ExportăToolStripMenuItem.Name = "ExportăToolStripMenuItem"
        Me.ExportăToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.ExportăToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.ExportăToolStripMenuItem.Text = "Exp&ortă..."
        '
        'ExportăFoaieToolStripMenuItem
        '
        Me.ExportăFoaieToolStripMenuItem.Image = CType(resources.GetObject("ExportăFoaieToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ExportăFoaieToolStripMenuItem.Name = "ExportăFoaieToolStripMenuItem"
        Me.ExportăFoaieToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.ExportăFoaieToolStripMenuItem.Text = "E&xportă în Format HTML..."
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(198, 6)
        '
        'TipăresteToolStripMenuItem
        '
        Me.TipăresteToolStripMenuItem.Image = CType(resources.GetObject("TipăresteToolStripMenuItem.Image"), System.Drawing.Image)
        Me.TipăresteToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.TipăresteToolStripMenuItem.Name = "TipăresteToolStripMenuItem"
        Me.TipăresteToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.TipăresteToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.TipăresteToolStripMenuItem.Text = "&Tipăreşte..."
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(198, 6)
        '
        'IesireToolStripMenuItem
        '
        Me.IesireToolStripMenuItem.Image = CType(resources.GetObject("IesireToolStripMenuItem.Image"), System.Drawing.Image)
        Me.IesireToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.IesireToolStripMenuItem.Name = "IesireToolStripMenuItem"
        Me.IesireToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
        Me.IesireToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.IesireToolStripMenuItem.Text = "&Ieşire"
        '
        'InstrumenteToolStripMenuItem
        '
        Me.InstrumenteToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DateIdentificareFurnizorToolStripMenuItem, Me.ToolStripMenuItem16, Me.FacturareMultiplăToolStripMenuItem, Me.ToolStripMenuItem54, Me.ToolStripMenuItem23, Me.CautăToolStripMenuItem, Me.ToolStripMenuItem9, Me.CautăUplicateToolStripMenuItem, Me.ToolStripMenuItem18, Me.SincronizareFacturiChitanteToolStripMenuItem, Me.ToolStripMenuItem51, Me.StatisticiToolStripMenuItem, Me.ToolStripMenuItem10, Me.RapoarteToolStripMenuItem, Me.ToolStripMenuItem22, Me.CursValutarToolStripMenuItem})
        Me.InstrumenteToolStripMenuItem.Name = "InstrumenteToolStripMenuItem"
        Me.InstrumenteToolStripMenuItem.Size = New System.Drawing.Size(78, 20)
        Me.InstrumenteToolStripMenuItem.Text = "I&nstrumente"
        '
        'DateIdentificareFurnizorToolStripMenuItem
        '
        Me.DateIdentificareFurnizorToolStripMenuItem.Image = CType(resources.GetObject("DateIdentificareFurnizorToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DateIdentificareFurnizorToolStripMenuItem.Name = "DateIdentificareFurnizorToolStripMenuItem"
        Me.DateIdentificareFurnizorToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.DateIdentificareFurnizorToolStripMenuItem.Text = "&Configurare..."
        '
        'ToolStripMenuItem16
        '
        Me.ToolStripMenuItem16.Name = "ToolStripMenuItem16"
        Me.ToolStripMenuItem16.Size = New System.Drawing.Size(216, 6)
        '
        'FacturareMultiplăToolStripMenuItem
        '
        Me.FacturareMultiplăToolStripMenuItem.Image = CType(resources.GetObject("FacturareMultiplăToolStripMenuItem.Image"), System.Drawing.Image)
        Me.FacturareMultiplăToolStripMenuItem.Name = "FacturareMultiplăToolStripMenuItem"
        Me.FacturareMultiplăToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.FacturareMultiplăToolStripMenuItem.Text = "&Facturare Multiplă"
        '
        'ToolStripMenuItem23
        '
        Me.ToolStripMenuItem23.Name = "ToolStripMenuItem23"
        Me.ToolStripMenuItem23.Size = New System.Drawing.Size(216, 6)
        '
        'CautăToolStripMenuItem
        '
        Me.CautăToolStripMenuItem.Image = CType(resources.GetObject("CautăToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CautăToolStripMenuItem.Name = "CautăToolStripMenuItem"
        Me.CautăToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.CautăToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.CautăToolStripMenuItem.Text = "C&aută..."
        '
        'CautăUplicateToolStripMenuItem
        '
        Me.CautăUplicateToolStripMenuItem.Image = CType(resources.GetObject("CautăUplicateToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CautăUplicateToolStripMenuItem.Name = "CautăUplicateToolStripMenuItem"
        Me.CautăUplicateToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.CautăUplicateToolStripMenuItem.Text = "Ş&terge Duplicate..."
        '
        'ToolStripMenuItem18
        '
        Me.ToolStripMenuItem18.Name = "ToolStripMenuItem18"
        Me.ToolStripMenuItem18.Size = New System.Drawing.Size(216, 6)
        '
        'SincronizareFacturiChitanteToolStripMenuItem
        '
        Me.SincronizareFacturiChitanteToolStripMenuItem.Image = CType(resources.GetObject("SincronizareFacturiChitanteToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SincronizareFacturiChitanteToolStripMenuItem.Name = "SincronizareFacturiChitanteToolStripMenuItem"
        Me.SincronizareFacturiChitanteToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.SincronizareFacturiChitanteToolStripMenuItem.Text = "Si&ncronizare Facturi - Chitanţe"
        '
        'ToolStripMenuItem51
        '
        Me.ToolStripMenuItem51.Name = "ToolStripMenuItem51"
        Me.ToolStripMenuItem51.Size = New System.Drawing.Size(216, 6)
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(216, 6)
        '
        'RapoarteToolStripMenuItem
        '
        Me.RapoarteToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FacturiEmiseToolStripMenuItem2, Me.ProduseServiciiToolStripMenuItem1, Me.CumpărătoriToolStripMenuItem1, Me.JudeteToolStripMenuItem})
        Me.RapoarteToolStripMenuItem.Image = CType(resources.GetObject("RapoarteToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RapoarteToolStripMenuItem.Name = "RapoarteToolStripMenuItem"
        Me.RapoarteToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.RapoarteToolStripMenuItem.Text = "&Rapoarte"
        '
        'FacturiEmiseToolStripMenuItem2
        '
        Me.FacturiEmiseToolStripMenuItem2.Image = CType(resources.GetObject("FacturiEmiseToolStripMenuItem2.Image"), System.Drawing.Image)
        Me.FacturiEmiseToolStripMenuItem2.Name = "FacturiEmiseToolStripMenuItem2"
        Me.FacturiEmiseToolStripMenuItem2.Size = New System.Drawing.Size(150, 22)
        Me.FacturiEmiseToolStripMenuItem2.Text = "&Facturi Emise"
        '
        'ProduseServiciiToolStripMenuItem1
        '
        Me.ProduseServiciiToolStripMenuItem1.Image = CType(resources.GetObject("ProduseServiciiToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.ProduseServiciiToolStripMenuItem1.Name = "ProduseServiciiToolStripMenuItem1"
        Me.ProduseServiciiToolStripMenuItem1.Size = New System.Drawing.Size(150, 22)
        Me.ProduseServiciiToolStripMenuItem1.Text = "&Produse/Servicii"
        '
        'CumpărătoriToolStripMenuItem1
        '
        Me.CumpărătoriToolStripMenuItem1.Image = CType(resources.GetObject("CumpărătoriToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.CumpărătoriToolStripMenuItem1.Name = "CumpărătoriToolStripMenuItem1"
        Me.CumpărătoriToolStripMenuItem1.Size = New System.Drawing.Size(150, 22)
        Me.CumpărătoriToolStripMenuItem1.Text = "&Cumpărători"
        '
        'JudeteToolStripMenuItem
        '
        Me.JudeteToolStripMenuItem.Image = CType(resources.GetObject("JudeteToolStripMenuItem.Image"), System.Drawing.Image)
        Me.JudeteToolStripMenuItem.Name = "JudeteToolStripMenuItem"
        Me.JudeteToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.JudeteToolStripMenuItem.Text = "&Judeţe"
        '
        'ToolStripMenuItem22
        '
        Me.ToolStripMenuItem22.Name = "ToolStripMenuItem22"
        Me.ToolStripMenuItem22.Size = New System.Drawing.Size(216, 6)
        '
        'CursValutarToolStripMenuItem
        '
        Me.CursValutarToolStripMenuItem.Image = CType(resources.GetObject("CursValutarToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CursValutarToolStripMenuItem.Name = "CursValutarToolStripMenuItem"
        Me.CursValutarToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.CursValutarToolStripMenuItem.Text = "C&urs Valutar"
        '
        'AdministrareToolStripMenuItem
        '
        Me.AdministrareToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CumpărătoriToolStripMenuItem, Me.DelegatiToolStripMenuItem, Me.ProduseserviciiToolStripMenuItem, Me.CompletatDeToolStripMenuItem, Me.ConturiToolStripMenuItem})
        Me.AdministrareToolStripMenuItem.Name = "AdministrareToolStripMenuItem"
        Me.AdministrareToolStripMenuItem.Size = New System.Drawing.Size(79, 20)
        Me.AdministrareToolStripMenuItem.Text = "A&dministrare"
        '
        'CumpărătoriToolStripMenuItem
        '
        Me.CumpărătoriToolStripMenuItem.Image = CType(resources.GetObject("CumpărătoriToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CumpărătoriToolStripMenuItem.Name = "CumpărătoriToolStripMenuItem"
        Me.CumpărătoriToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.CumpărătoriToolStripMenuItem.Text = "&Cumpărători"
        '
        'DelegatiToolStripMenuItem
        '
        Me.DelegatiToolStripMenuItem.Image = CType(resources.GetObject("DelegatiToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DelegatiToolStripMenuItem.Name = "DelegatiToolStripMenuItem"
        Me.DelegatiToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.DelegatiToolStripMenuItem.Text = "&Delegaţi"
        '
        'ProduseserviciiToolStripMenuItem
        '
        Me.ProduseserviciiToolStripMenuItem.Image = CType(resources.GetObject("ProduseserviciiToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ProduseserviciiToolStripMenuItem.Name = "ProduseserviciiToolStripMenuItem"
        Me.ProduseserviciiToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.ProduseserviciiToolStripMenuItem.Text = "&Produse/Servicii"
        '
        'CompletatDeToolStripMenuItem
        '
        Me.CompletatDeToolStripMenuItem.Image = CType(resources.GetObject("CompletatDeToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CompletatDeToolStripMenuItem.Name = "CompletatDeToolStripMenuItem"
        Me.CompletatDeToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.CompletatDeToolStripMenuItem.Text = "&Elaboratori Facturi"
        '
        'ConturiToolStripMenuItem
        '
        Me.ConturiToolStripMenuItem.Image = CType(resources.GetObject("ConturiToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ConturiToolStripMenuItem.Name = "ConturiToolStripMenuItem"
        Me.ConturiToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.ConturiToolStripMenuItem.Text = "C&onturi"
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(21, 90)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(120, 95)
        Me.ListBox1.TabIndex = 21
        Me.ListBox1.Visible = False
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "invoicexp.chm"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Location = New System.Drawing.Point(2, 66)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(788, 482)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl1.TabIndex = 22
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.ListBox1)
        Me.TabPage1.Controls.Add(Me.ListView1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(780, 456)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Facturi"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.ListView2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(780, 456)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Proforme"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'ListView2
        '
        Me.ListView2.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader22, Me.ColumnHeader24, Me.ColumnHeader25, Me.ColumnHeader26, Me.ColumnHeader27, Me.ColumnHeader28, Me.ColumnHeader29, Me.ColumnHeader30, Me.ColumnHeader31, Me.ColumnHeader32, Me.ColumnHeader33, Me.ColumnHeader34, Me.ColumnHeader35, Me.ColumnHeader36, Me.ColumnHeader37, Me.ColumnHeader38, Me.ColumnHeader42})
        Me.ListView2.FullRowSelect = True
        Me.ListView2.GridLines = True
        Me.ListView2.Location = New System.Drawing.Point(6, 6)
        Me.ListView2.MultiSelect = False
        Me.ListView2.ContextMenuStrip = Me.ContextMenuStrip2
        Me.ListView2.Name = "ListView2"
        Me.ListView2.Size = New System.Drawing.Size(772, 444)
        Me.ListView2.TabIndex = 20
        Me.ListView2.UseCompatibleStateImageBehavior = False
        Me.ListView2.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader22
        '
        Me.ColumnHeader22.Text = "Număr"
        '
        'ColumnHeader24
        '
        Me.ColumnHeader24.Text = "Dată"
        Me.ColumnHeader24.Width = 70
        '
        'ColumnHeader25
        '
        Me.ColumnHeader25.Text = "Data scadentă"
        Me.ColumnHeader25.Width = 70
        '
        'ColumnHeader26
        '
        Me.ColumnHeader26.Text = "Cumpărător"
        Me.ColumnHeader26.Width = 70
        '
        'ColumnHeader27
        '
        Me.ColumnHeader27.Text = "Nr. Reg. Com."
        Me.ColumnHeader27.Width = 90
        '
        'ColumnHeader28
        '
        Me.ColumnHeader28.Text = "CIF/CNP"
        Me.ColumnHeader28.Width = 95
        '
        'ColumnHeader29
        '
        Me.ColumnHeader29.Text = "Sediul"
        '
        'ColumnHeader30
        '
        Me.ColumnHeader30.Text = "Judeţul"
        '
        'ColumnHeader31
        '
        Me.ColumnHeader31.Text = "Contul"
        '
        'ColumnHeader32
        '
        Me.ColumnHeader32.Text = "Banca"
        '
        'ColumnHeader33
        '
        Me.ColumnHeader33.Text = "Informaţii privind expediţia"
        '
        'ColumnHeader34
        '
        Me.ColumnHeader34.Text = "Produse/servicii facturate"
        '
        'ColumnHeader35
        '
        Me.ColumnHeader35.Text = "Mentiuni"
        '
        'ColumnHeader36
        '
        Me.ColumnHeader36.Text = "Total"
        '
        'ColumnHeader37
        '
        Me.ColumnHeader37.Text = "Moneda"
        '
        'ColumnHeader38
        '
        Me.ColumnHeader38.Text = "Echivalenta LEI"
        '
        'ColumnHeader42
        '
        Me.ColumnHeader42.Text = "Întocmit de"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.ListView3)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(780, 456)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Chitanţe"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'ListView3
        '
        Me.ListView3.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader23, Me.ColumnHeader39, Me.ColumnHeader40, Me.ColumnHeader41, Me.ColumnHeader43, Me.ColumnHeader44, Me.ColumnHeader45, Me.ColumnHeader46, Me.ColumnHeader47, Me.ColumnHeader65, Me.ColumnHeader66, Me.ColumnHeader74})
        Me.ListView3.FullRowSelect = True
        Me.ListView3.GridLines = True
        Me.ListView3.Location = New System.Drawing.Point(6, 6)
        Me.ListView3.MultiSelect = False
        Me.ListView3.ContextMenuStrip = Me.ContextMenuStrip3
        Me.ListView3.Name = "ListView3"
        Me.ListView3.Size = New System.Drawing.Size(772, 444)
        Me.ListView3.TabIndex = 21
        Me.ListView3.UseCompatibleStateImageBehavior = False
        Me.ListView3.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader23
        '
        Me.ColumnHeader23.Text = "Număr"
        '
        'ColumnHeader39
        '
        Me.ColumnHeader39.Text = "Serie"
        Me.ColumnHeader39.Width = 100
        '
        'ColumnHeader40
        '
        Me.ColumnHeader40.Text = "Data"
        Me.ColumnHeader40.Width = 70
        '
        'ColumnHeader41
        '
        Me.ColumnHeader41.Text = "Cumpărător"
        Me.ColumnHeader41.Width = 120
        '
        'ColumnHeader43
        '
        Me.ColumnHeader43.Text = "CIF / CUI / CNP"
        Me.ColumnHeader43.Width = 100
        '
        'ColumnHeader44
        '
        Me.ColumnHeader44.Text = "Nr. ORC"
        Me.ColumnHeader44.Width = 100
        '
        'ColumnHeader45
        '
        Me.ColumnHeader45.Text = "Judeţ"
        Me.ColumnHeader45.Width = 100
        '
        'ColumnHeader46
        '
        Me.ColumnHeader46.Text = "Sediu"
        '
        'ColumnHeader47
        '
        Me.ColumnHeader47.Text = "Suma"
        Me.ColumnHeader47.Width = 100
        '
        'ColumnHeader65
        '
        Me.ColumnHeader65.Text = "Monedă"
        '
        'ColumnHeader66
        '
        Me.ColumnHeader66.Text = "Echivalentă LEI"
        '
        'ColumnHeader74
        '
        Me.ColumnHeader74.Text = "Reprezentând"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.ListView4)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(780, 456)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Avize"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'ListView4
        '
        Me.ListView4.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader48, Me.ColumnHeader49, Me.ColumnHeader50, Me.ColumnHeader51, Me.ColumnHeader52, Me.ColumnHeader53, Me.ColumnHeader54, Me.ColumnHeader55, Me.ColumnHeader56, Me.ColumnHeader57, Me.ColumnHeader58, Me.ColumnHeader59, Me.ColumnHeader60, Me.ColumnHeader61, Me.ColumnHeader62, Me.ColumnHeader68})
        Me.ListView4.FullRowSelect = True
        Me.ListView4.GridLines = True
        Me.ListView4.Location = New System.Drawing.Point(6, 6)
        Me.ListView4.MultiSelect = False
        Me.ListView4.ContextMenuStrip = Me.ContextMenuStrip4
        Me.ListView4.Name = "ListView4"
        Me.ListView4.Size = New System.Drawing.Size(772, 444)
        Me.ListView4.TabIndex = 20
        Me.ListView4.UseCompatibleStateImageBehavior = False
        Me.ListView4.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader48
        '
        Me.ColumnHeader48.Text = "Număr"
        '
        'ColumnHeader49
        '
        Me.ColumnHeader49.Text = "Serie"
        '
        'ColumnHeader50
        '
        Me.ColumnHeader50.Text = "Dată"
        Me.ColumnHeader50.Width = 70
        '
        'ColumnHeader51
        '
        Me.ColumnHeader51.Text = "Data scadentă"
        Me.ColumnHeader51.Width = 70
        '
        'ColumnHeader52
        '
        Me.ColumnHeader52.Text = "Cumpărător"
        Me.ColumnHeader52.Width = 70
        '
        'ColumnHeader53
        '
        Me.ColumnHeader53.Text = "Nr. Reg. Com."
        Me.ColumnHeader53.Width = 90
        '
        'ColumnHeader54
        '
        Me.ColumnHeader54.Text = "CIF/CNP"
        Me.ColumnHeader54.Width = 95
        '
        'ColumnHeader55
        '
        Me.ColumnHeader55.Text = "Sediul"
        '
        'ColumnHeader56
        '
        Me.ColumnHeader56.Text = "Judeţul"
        '
        'ColumnHeader57
        '
        Me.ColumnHeader57.Text = "Contul"
        '
        'ColumnHeader58
        '
        Me.ColumnHeader58.Text = "Banca"
        '
        'ColumnHeader59
        '
        Me.ColumnHeader59.Text = "Informaţii privind expediţia"
        '
        'ColumnHeader60
        '
        Me.ColumnHeader60.Text = "Produse/servicii facturate"
        '
        'ColumnHeader61
        '
        Me.ColumnHeader61.Text = "Mentiuni"
        '
        'ColumnHeader62
        '
        Me.ColumnHeader62.Text = "Total"
        '
        'ColumnHeader68
        '
        Me.ColumnHeader68.Text = "Întocmit de"
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.ListView5)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(780, 456)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Invoices"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'ListView5
        '
        Me.ListView5.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader63, Me.ColumnHeader64, Me.ColumnHeader67, Me.ColumnHeader69, Me.ColumnHeader70, Me.ColumnHeader71, Me.ColumnHeader72, Me.ColumnHeader73, Me.ColumnHeader75, Me.ColumnHeader77, Me.ColumnHeader78, Me.ColumnHeader79, Me.ColumnHeader80, Me.ColumnHeader81, Me.ColumnHeader82, Me.ColumnHeader83, Me.ColumnHeader84, Me.ColumnHeader85, Me.ColumnHeader86, Me.ColumnHeader87, Me.ColumnHeader88, Me.ColumnHeader89, Me.ColumnHeader90, Me.ColumnHeader91, Me.ColumnHeader92, Me.ColumnHeader93, Me.ColumnHeader94, Me.ColumnHeader95})
        Me.ListView5.FullRowSelect = True
        Me.ListView5.GridLines = True
        Me.ListView5.Location = New System.Drawing.Point(6, 6)
        Me.ListView5.MultiSelect = False
        Me.ListView5.ContextMenuStrip = Me.ContextMenuStrip5
        Me.ListView5.Name = "ListView5"
        Me.ListView5.Size = New System.Drawing.Size(772, 444)
        Me.ListView5.TabIndex = 21
        Me.ListView5.UseCompatibleStateImageBehavior = False
        Me.ListView5.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader63
        '
        Me.ColumnHeader63.Text = "Number"
        '
        'ColumnHeader64
        '
        Me.ColumnHeader64.Text = "Date"
        '
        'ColumnHeader67
        '
        Me.ColumnHeader67.Text = "Currency"
        '
        'ColumnHeader69
        '
        Me.ColumnHeader69.Text = "Billing Name"
        '
        'ColumnHeader70
        '
        Me.ColumnHeader70.Text = "Billing Address"
        '
        'ColumnHeader71
        '
        Me.ColumnHeader71.Text = "Billing City"
        '
        'ColumnHeader72
        '
        Me.ColumnHeader72.Text = "Billing State"
        '
        'ColumnHeader73
        '
        Me.ColumnHeader73.Text = "Billing Zip"
        '
        'ColumnHeader75
        '
        Me.ColumnHeader75.Text = "Billing Phone"
        '
        'ColumnHeader77
        '
        Me.ColumnHeader77.Text = "Shipping Name"
        '
        'ColumnHeader78
        '
        Me.ColumnHeader78.Text = "Shipping Address"
        '
        'ColumnHeader79
        '
        Me.ColumnHeader79.Text = "Shipping City"
        '
        'ColumnHeader80
        '
        Me.ColumnHeader80.Text = "Shipping State"
        '
        'ColumnHeader81
        '
        Me.ColumnHeader81.Text = "Shipping Zip"
        '
        'ColumnHeader82
        '
        Me.ColumnHeader82.Text = "Shipping Phone"
        '
        'ColumnHeader83
        '
        Me.ColumnHeader83.Text = "Sold by"
        '
        'ColumnHeader84
        '
        Me.ColumnHeader84.Text = "Order no."
        '
        'ColumnHeader85
        '
        Me.ColumnHeader85.Text = "Date shipped"
        '
        'ColumnHeader86
        '
        Me.ColumnHeader86.Text = "F.O.B."
        '
        'ColumnHeader87
        '
        Me.ColumnHeader87.Text = "Shipped via"
        '
        'ColumnHeader88
        '
        Me.ColumnHeader88.Text = "Terms"
        '
        'ColumnHeader89
        '
        Me.ColumnHeader89.Text = "Products/services"
        '
        'ColumnHeader90
        '
        Me.ColumnHeader90.Text = "Subtotal"
        '
        'ColumnHeader91
        '
        Me.ColumnHeader91.Text = "Tax rate"
        '
        'ColumnHeader92
        '
        Me.ColumnHeader92.Text = "Sales tax"
        '
        'ColumnHeader93
        '
        Me.ColumnHeader93.Text = "Shipping and handling"
        '
        'ColumnHeader94
        '
        Me.ColumnHeader94.Text = "Total"
        '
        'ColumnHeader95
        '
        Me.ColumnHeader95.Text = "Comments"
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2, Me.ToolStripSeparator13, Me.ToolStripMenuItem27, Me.FactureazăProformaToolStripMenuItem, Me.ToolStripSeparator14, Me.ToolStripMenuItem48, Me.ToolStripSeparator4, Me.ExpediazăPrinEmailToolStripMenuItem1, Me.ToolStripMenuItem40, Me.ToolStripMenuItem29, Me.ToolStripSeparator16, Me.ToolStripMenuItem30, Me.ToolStripSeparator17, Me.ToolStripMenuItem31, Me.ToolStripMenuItem32})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(202, 238)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripMenuItem2.Image = CType(resources.GetObject("ToolStripMenuItem2.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem2.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.ShortcutKeyDisplayString = "Dublu-click"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(201, 22)
        Me.ToolStripMenuItem2.Text = "&Modifică"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(198, 6)
        '
        'ToolStripMenuItem27
        '
        Me.ToolStripMenuItem27.Image = CType(resources.GetObject("ToolStripMenuItem27.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem27.Name = "ToolStripMenuItem27"
        Me.ToolStripMenuItem27.Size = New System.Drawing.Size(201, 22)
        Me.ToolStripMenuItem27.Text = "Emite din &nou"
        '
        'FactureazăProformaToolStripMenuItem
        '
        Me.FactureazăProformaToolStripMenuItem.Name = "FactureazăProformaToolStripMenuItem"
        Me.FactureazăProformaToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.FactureazăProformaToolStripMenuItem.Text = "Emite &factură"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(198, 6)
        '
        'ToolStripMenuItem48
        '
        Me.ToolStripMenuItem48.Image = CType(resources.GetObject("ToolStripMenuItem48.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem48.Name = "ToolStripMenuItem48"
        Me.ToolStripMenuItem48.Size = New System.Drawing.Size(201, 22)
        Me.ToolStripMenuItem48.Text = "E&xportă în Format HTML..."
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(198, 6)
        '
        'ExpediazăPrinEmailToolStripMenuItem1
        '
        Me.ExpediazăPrinEmailToolStripMenuItem1.Image = CType(resources.GetObject("ExpediazăPrinEmailToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.ExpediazăPrinEmailToolStripMenuItem1.Name = "ExpediazăPrinEmailToolStripMenuItem1"
        Me.ExpediazăPrinEmailToolStripMenuItem1.Size = New System.Drawing.Size(201, 22)
        Me.ExpediazăPrinEmailToolStripMenuItem1.Text = "E&xpediază prin E-mail"
        '
        'ToolStripMenuItem40
        '
        Me.ToolStripMenuItem40.Name = "ToolStripMenuItem40"
        Me.ToolStripMenuItem40.Size = New System.Drawing.Size(198, 6)
        '
        'ToolStripMenuItem29
        '
        Me.ToolStripMenuItem29.Image = CType(resources.GetObject("ToolStripMenuItem29.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem29.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.ToolStripMenuItem29.Name = "ToolStripMenuItem29"
        Me.ToolStripMenuItem29.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.ToolStripMenuItem29.Size = New System.Drawing.Size(201, 22)
        Me.ToolStripMenuItem29.Text = "&Tipăreşte"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(198, 6)
        '
        'ToolStripMenuItem30
        '
        Me.ToolStripMenuItem30.Image = CType(resources.GetObject("ToolStripMenuItem30.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem30.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem30.Name = "ToolStripMenuItem30"
        Me.ToolStripMenuItem30.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.ToolStripMenuItem30.Size = New System.Drawing.Size(201, 22)
        Me.ToolStripMenuItem30.Text = "Şt&erge"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(198, 6)
        '
        'ToolStripMenuItem31
        '
        Me.ToolStripMenuItem31.Image = CType(resources.GetObject("ToolStripMenuItem31.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem31.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem31.Name = "ToolStripMenuItem31"
        Me.ToolStripMenuItem31.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.ToolStripMenuItem31.Size = New System.Drawing.Size(201, 22)
        Me.ToolStripMenuItem31.Text = "M&ută în sus"
        '
        'ToolStripMenuItem32
        '
        Me.ToolStripMenuItem32.Image = CType(resources.GetObject("ToolStripMenuItem32.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem32.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem32.Name = "ToolStripMenuItem32"
        Me.ToolStripMenuItem32.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.ToolStripMenuItem32.Size = New System.Drawing.Size(201, 22)
        Me.ToolStripMenuItem32.Text = "Mută în j&os"
        '
        'ContextMenuStrip3
        '
        Me.ContextMenuStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem20, Me.ToolStripSeparator15, Me.ToolStripMenuItem24, Me.ToolStripSeparator18, Me.ToolStripMenuItem49, Me.ToolStripSeparator25, Me.ExpediazăPrinEmailToolStripMenuItem2, Me.ToolStripMenuItem45, Me.ToolStripMenuItem34, Me.ToolStripSeparator19, Me.ToolStripMenuItem35, Me.ToolStripSeparator20, Me.ToolStripMenuItem36, Me.ToolStripMenuItem37})
        Me.ContextMenuStrip3.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip3.Size = New System.Drawing.Size(202, 216)
        '
        'ToolStripMenuItem20
        '
        Me.ToolStripMenuItem20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripMenuItem20.Image = CType(resources.GetObject("ToolStripMenuItem20.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem20.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem20.Name = "ToolStripMenuItem20"
        Me.ToolStripMenuItem20.ShortcutKeyDisplayString = "Dublu-click"
        Me.ToolStripMenuItem20.Size = New System.Drawing.Size(201, 22)
        Me.ToolStripMenuItem20.Text = "&Modifică"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(198, 6)
        '
        'ToolStripMenuItem24
        '
        Me.ToolStripMenuItem24.Image = CType(resources.GetObject("ToolStripMenuItem24.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem24.Name = "ToolStripMenuItem24"
        Me.ToolStripMenuItem24.Size = New System.Drawing.Size(201, 22)
        Me.ToolStripMenuItem24.Text = "Emite din &nou"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(198, 6)
        '
        'ToolStripMenuItem49
        '
        Me.ToolStripMenuItem49.Image = CType(resources.GetObject("ToolStripMenuItem49.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem49.Name = "ToolStripMenuItem49"
        Me.ToolStripMenuItem49.Size = New System.Drawing.Size(201, 22)
        Me.ToolStripMenuItem49.Text = "E&xportă în Format HTML..."
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(198, 6)
        '
        'ExpediazăPrinEmailToolStripMenuItem2
        '
        Me.ExpediazăPrinEmailToolStripMenuItem2.Image = CType(resources.GetObject("ExpediazăPrinEmailToolStripMenuItem2.Image"), System.Drawing.Image)
        Me.ExpediazăPrinEmailToolStripMenuItem2.Name = "ExpediazăPrinEmailToolStripMenuItem2"
        Me.ExpediazăPrinEmailToolStripMenuItem2.Size = New System.Drawing.Size(201, 22)
        Me.ExpediazăPrinEmailToolStripMenuItem2.Text = "E&xpediază prin E-mail"
        '
        'ToolStripMenuItem45
        '
        Me.ToolStripMenuItem45.Name = "ToolStripMenuItem45"
        Me.ToolStripMenuItem45.Size = New System.Drawing.Size(198, 6)
        '
        'ToolStripMenuItem34
        '
        Me.ToolStripMenuItem34.Image = CType(resources.GetObject("ToolStripMenuItem34.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem34.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.ToolStripMenuItem34.Name = "ToolStripMenuItem34"
        Me.ToolStripMenuItem34.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.ToolStripMenuItem34.Size = New System.Drawing.Size(201, 22)
        Me.ToolStripMenuItem34.Text = "&Tipăreşte"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(198, 6)
        '
        'ToolStripMenuItem35
        '
        Me.ToolStripMenuItem35.Image = CType(resources.GetObject("ToolStripMenuItem35.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem35.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem35.Name = "ToolStripMenuItem35"
        Me.ToolStripMenuItem35.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.ToolStripMenuItem35.Size = New System.Drawing.Size(201, 22)
        Me.ToolStripMenuItem35.Text = "Şt&erge"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(198, 6)
        '
        'ToolStripMenuItem36
        '
        Me.ToolStripMenuItem36.Image = CType(resources.GetObject("ToolStripMenuItem36.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem36.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem36.Name = "ToolStripMenuItem36"
        Me.ToolStripMenuItem36.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.ToolStripMenuItem36.Size = New System.Drawing.Size(201, 22)
        Me.ToolStripMenuItem36.Text = "M&ută în sus"
        '
        'ToolStripMenuItem37
        '
        Me.ToolStripMenuItem37.Image = CType(resources.GetObject("ToolStripMenuItem37.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem37.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem37.Name = "ToolStripMenuItem37"
        Me.ToolStripMenuItem37.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.ToolStripMenuItem37.Size = New System.Drawing.Size(201, 22)
        Me.ToolStripMenuItem37.Text = "Mută în j&os"
        '
        'ContextMenuStrip4
        '
        Me.ContextMenuStrip4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem38, Me.ToolStripSeparator21, Me.ToolStripMenuItem39, Me.ToolStripSeparator22, Me.ToolStripMenuItem50, Me.ToolStripSeparator26, Me.ExpediazăPrinEmailToolStripMenuItem3, Me.ToolStripMenuItem46, Me.ToolStripMenuItem41, Me.ToolStripSeparator23, Me.ToolStripMenuItem42, Me.ToolStripSeparator24, Me.ToolStripMenuItem43, Me.ToolStripMenuItem44})
        Me.ContextMenuStrip4.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip4.Size = New System.Drawing.Size(202, 216)
        '
        'ToolStripMenuItem38
        '
        Me.ToolStripMenuItem38.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripMenuItem38.Image = CType(resources.GetObject("ToolStripMenuItem38.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem38.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem38.Name = "ToolStripMenuItem38"
        Me.ToolStripMenuItem38.ShortcutKeyDisplayString = "Dublu-click"
        Me.ToolStripMenuItem38.Size = New System.Drawing.Size(201, 22)
        Me.ToolStripMenuItem38.Text = "&Modifică"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(198, 6)
        '
        'ToolStripMenuItem39
        '
        Me.ToolStripMenuItem39.Image = CType(resources.GetObject("ToolStripMenuItem39.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem39.Name = "ToolStripMenuItem39"
        Me.ToolStripMenuItem39.Size = New System.Drawing.Size(201, 22)
        Me.ToolStripMenuItem39.Text = "Emite din &nou"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(198, 6)
        '
        'ToolStripMenuItem50
        '
        Me.ToolStripMenuItem50.Image = CType(resources.GetObject("ToolStripMenuItem50.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem50.Name = "ToolStripMenuItem50"
        Me.ToolStripMenuItem50.Size = New System.Drawing.Size(201, 22)
        Me.ToolStripMenuItem50.Text = "E&xportă în Format HTML..."
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(198, 6)
        '
        'ExpediazăPrinEmailToolStripMenuItem3
        '
        Me.ExpediazăPrinEmailToolStripMenuItem3.Image = CType(resources.GetObject("ExpediazăPrinEmailToolStripMenuItem3.Image"), System.Drawing.Image)
        Me.ExpediazăPrinEmailToolStripMenuItem3.Name = "ExpediazăPrinEmailToolStripMenuItem3"
        Me.ExpediazăPrinEmailToolStripMenuItem3.Size = New System.Drawing.Size(201, 22)
        Me.ExpediazăPrinEmailToolStripMenuItem3.Text = "E&xpediază prin E-mail"
        '
        'ToolStripMenuItem46
        '
        Me.ToolStripMenuItem46.Name = "ToolStripMenuItem46"
        Me.ToolStripMenuItem46.Size = New System.Drawing.Size(198, 6)
        '
        'ToolStripMenuItem41
        '
        Me.ToolStripMenuItem41.Image = CType(resources.GetObject("ToolStripMenuItem41.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem41.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.ToolStripMenuItem41.Name = "ToolStripMenuItem41"
        Me.ToolStripMenuItem41.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.ToolStripMenuItem41.Size = New System.Drawing.Size(201, 22)
        Me.ToolStripMenuItem41.Text = "&Tipăreşte"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(198, 6)
        '
        'ToolStripMenuItem42
        '
        Me.ToolStripMenuItem42.Image = CType(resources.GetObject("ToolStripMenuItem42.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem42.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem42.Name = "ToolStripMenuItem42"
        Me.ToolStripMenuItem42.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.ToolStripMenuItem42.Size = New System.Drawing.Size(201, 22)
        Me.ToolStripMenuItem42.Text = "Şt&erge"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(198, 6)
        '
        'ToolStripMenuItem43
        '
        Me.ToolStripMenuItem43.Image = CType(resources.GetObject("ToolStripMenuItem43.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem43.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem43.Name = "ToolStripMenuItem43"
        Me.ToolStripMenuItem43.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.ToolStripMenuItem43.Size = New System.Drawing.Size(201, 22)
        Me.ToolStripMenuItem43.Text = "M&ută în sus"
        '
        'ToolStripMenuItem44
        '
        Me.ToolStripMenuItem44.Image = CType(resources.GetObject("ToolStripMenuItem44.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem44.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem44.Name = "ToolStripMenuItem44"
        Me.ToolStripMenuItem44.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.ToolStripMenuItem44.Size = New System.Drawing.Size(201, 22)
        Me.ToolStripMenuItem44.Text = "Mută în j&os"
        '
        'ContextMenuStrip5
        '
        Me.ContextMenuStrip5.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem52, Me.ToolStripSeparator27, Me.ToolStripMenuItem53, Me.ToolStripSeparator28, Me.ToolStripMenuItem57, Me.ToolStripSeparator30, Me.ToolStripMenuItem58, Me.ToolStripSeparator31, Me.ToolStripMenuItem59, Me.ToolStripSeparator32, Me.ToolStripMenuItem60, Me.ToolStripSeparator33, Me.ToolStripMenuItem61, Me.ToolStripMenuItem62})
        Me.ContextMenuStrip5.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip5.Size = New System.Drawing.Size(189, 216)
        '
        'ToolStripMenuItem52
        '
        Me.ToolStripMenuItem52.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripMenuItem52.Image = CType(resources.GetObject("ToolStripMenuItem52.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem52.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem52.Name = "ToolStripMenuItem52"
        Me.ToolStripMenuItem52.ShortcutKeyDisplayString = "Double-click"
        Me.ToolStripMenuItem52.Size = New System.Drawing.Size(188, 22)
        Me.ToolStripMenuItem52.Text = "&Modify"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(185, 6)
        '
        'ToolStripMenuItem53
        '
        Me.ToolStripMenuItem53.Image = CType(resources.GetObject("ToolStripMenuItem53.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem53.Name = "ToolStripMenuItem53"
        Me.ToolStripMenuItem53.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.ToolStripMenuItem53.Size = New System.Drawing.Size(188, 22)
        Me.ToolStripMenuItem53.Text = "&Re-invoice"
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(185, 6)
        '
        'ToolStripMenuItem57
        '
        Me.ToolStripMenuItem57.Image = CType(resources.GetObject("ToolStripMenuItem57.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem57.Name = "ToolStripMenuItem57"
        Me.ToolStripMenuItem57.Size = New System.Drawing.Size(188, 22)
        Me.ToolStripMenuItem57.Text = "&Export to HTML format"
        '
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(185, 6)
        '
        'ToolStripMenuItem58
        '
        Me.ToolStripMenuItem58.Image = CType(resources.GetObject("ToolStripMenuItem58.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem58.Name = "ToolStripMenuItem58"
        Me.ToolStripMenuItem58.Size = New System.Drawing.Size(188, 22)
        Me.ToolStripMenuItem58.Text = "&Send by mail"
        '
        'ToolStripSeparator31
        '
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        Me.ToolStripSeparator31.Size = New System.Drawing.Size(185, 6)
        '
        'ToolStripMenuItem59
        '
        Me.ToolStripMenuItem59.Image = CType(resources.GetObject("ToolStripMenuItem59.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem59.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.ToolStripMenuItem59.Name = "ToolStripMenuItem59"
        Me.ToolStripMenuItem59.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.ToolStripMenuItem59.Size = New System.Drawing.Size(188, 22)
        Me.ToolStripMenuItem59.Text = "&Print"
        '
        'ToolStripSeparator32
        '
        Me.ToolStripSeparator32.Name = "ToolStripSeparator32"
        Me.ToolStripSeparator32.Size = New System.Drawing.Size(185, 6)
        '
        'ToolStripMenuItem60
        '
        Me.ToolStripMenuItem60.Image = CType(resources.GetObject("ToolStripMenuItem60.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem60.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem60.Name = "ToolStripMenuItem60"
        Me.ToolStripMenuItem60.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.ToolStripMenuItem60.Size = New System.Drawing.Size(188, 22)
        Me.ToolStripMenuItem60.Text = "&Delete"
        '
        'ToolStripSeparator33
        '
        Me.ToolStripSeparator33.Name = "ToolStripSeparator33"
        Me.ToolStripSeparator33.Size = New System.Drawing.Size(185, 6)
        '
        'ToolStripMenuItem61
        '
        Me.ToolStripMenuItem61.Image = CType(resources.GetObject("ToolStripMenuItem61.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem61.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem61.Name = "ToolStripMenuItem61"
        Me.ToolStripMenuItem61.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.ToolStripMenuItem61.Size = New System.Drawing.Size(188, 22)
        Me.ToolStripMenuItem61.Text = "Move &up"
        '
        'ToolStripMenuItem62
        '
        Me.ToolStripMenuItem62.Image = CType(resources.GetObject("ToolStripMenuItem62.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem62.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem62.Name = "ToolStripMenuItem62"
        Me.ToolStripMenuItem62.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.ToolStripMenuItem62.Size = New System.Drawing.Size(188, 22)
        Me.ToolStripMenuItem62.Text = "M&ove down"
        '
        'ToolStripMenuItem54
        '
        Me.ToolStripMenuItem54.Image = CType(resources.GetObject("ToolStripMenuItem54.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem54.Name = "ToolStripMenuItem54"
        Me.ToolStripMenuItem54.Size = New System.Drawing.Size(219, 22)
        Me.ToolStripMenuItem54.Text = "Refacturare Multiplă"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 573)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "invoiceXP"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.ContextMenuStrip3.ResumeLayout(False)
        Me.ContextMenuStrip4.ResumeLayout(False)
        Me.ContextMenuStrip5.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader14 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader15 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader16 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader17 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader18 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader19 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader20 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader21 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents SalveazăToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SalveazăCaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton7 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton8 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton9 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton10 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton11 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton12 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripDropDownButton3 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents FacturiEmiseToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HistogramăToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PieToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ValoareFacturiToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HistogramăToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PieToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OptiuniStatisticiToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem14 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem15 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem13 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RefactureazăToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EmitechitanţăToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EmiteavizDeÎnsoţireAMărfiiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem25 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StorneazăToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExportăÎnFormatHTMLToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem47 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExpediazăPrinEmailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem33 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TipăresteToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OperatiuniToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdaugăToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem26 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ModificăToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExpediazãPrinEmailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem28 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StergeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StergeTotToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MutăÎnSusToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MutăÎnJosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StatisticiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FacturiEmiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HistogramaToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PieToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ValoareFacturiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HistogramaToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PieToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OptiuniStatisticiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AjutorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AjutorToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator29 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ActualizareToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ActiveazăInvoiceXPToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DespreFCPToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeschideFoaieToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FisierToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportăToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportăFoaieToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TipăresteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents IesireToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InstrumenteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DateIdentificareFurnizorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FacturareMultiplăToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CautăToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CautăUplicateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SincronizareFacturiChitanteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem51 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RapoarteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FacturiEmiseToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProduseServiciiToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CumpărătoriToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents JudeteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CursValutarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdministrareToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CumpărătoriToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DelegatiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProduseserviciiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CompletatDeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConturiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents ColumnHeader22 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader24 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader25 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader26 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader27 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader28 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader29 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader30 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader31 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader32 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader33 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader34 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader35 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader36 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader37 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader38 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader42 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents ColumnHeader23 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader39 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader40 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader41 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader43 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader44 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader45 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader46 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader47 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader65 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader66 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader74 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents ColumnHeader48 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader49 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader50 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader51 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader52 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader53 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader54 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader55 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader56 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader57 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader58 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader59 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader60 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader61 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader62 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader68 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents ColumnHeader63 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader64 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader67 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader69 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader70 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader71 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader72 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader73 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader75 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader77 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader78 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader79 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader80 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader81 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader82 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader83 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader84 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader85 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader86 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader87 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader88 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader89 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader90 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader91 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader92 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader93 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader94 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader95 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem27 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FactureazăProformaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem48 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExpediazăPrinEmailToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem40 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem29 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem30 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem31 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem32 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip3 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem20 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem24 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem49 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator25 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExpediazăPrinEmailToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem45 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem34 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem35 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem36 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem37 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip4 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem38 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem39 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem50 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator26 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExpediazăPrinEmailToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem46 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem41 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem42 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem43 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem44 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip5 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem52 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator27 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem53 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator28 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem57 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator30 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem58 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator31 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem59 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator32 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem60 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator33 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem61 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem62 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem54 As System.Windows.Forms.ToolStripMenuItem
End Class
