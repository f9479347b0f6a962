' Holds the designer-side half of a Windows form. It declares, as event-bound fields, the form's
' filter inputs (combo boxes, text boxes, date pickers, account pickers and tab pages), its menu
' strip, a background worker, and a socket proxy shared by every instance. Dispose releases the
' designer's component container before handing off to the base form. The imports bring in the
' purchasing, vendor-site and year-code database types and the custom GUI controls these fields
' use.
Imports TELTANORSystem.Databases.PURCHASING
Imports TELTANORSystem.Databases.PURCHASING.POREQLOOKUP
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.GUI.Controls

Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.Databases.GLDSYS.VENDOR.SITE
Imports TELTANORSystem.Databases.GLDSYS.YEARCODE

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmListWaiting
      Inherits System.Windows.Forms.Form

      'Form overrides dispose to clean up the component list.
      <System.Diagnostics.DebuggerNonUserCode()> _
      Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            ' The Try/Finally makes sure MyBase.Dispose still runs if disposing the container
            ' throws, so the form's window handle and child controls are still released.
            Try
                  ' When disposing is False the call comes from the finalizer, where other managed
                  ' objects may already be gone, so the container is left alone. components stays
                  ' Nothing when the form has no non-visual components.
                  If disposing AndAlso components IsNot Nothing Then
                        components.Dispose()
                  End If
            Finally
                  MyBase.Dispose(disposing)
            End Try
      End Sub

      'Required by the Windows Form Designer
      Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' With Friend WithEvents, any code in the same assembly can reach these controls, and handlers
    ''' can attach through Handles clauses. Assigning a new control to a field moves those handlers
    ''' to it.
    ''' </summary>
    Friend WithEvents cboAccount2 As TELTANORSystem.GUI.Controls.TELTANORAccountClass
    Friend WithEvents cboAccount1 As TELTANORSystem.GUI.Controls.TELTANORAccountClass
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents grbAddSelect As System.Windows.Forms.GroupBox
    Friend WithEvents cboFieldName5 As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents cboFieldName4 As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents cboFieldName3 As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents cboFieldName2 As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents cboFieldName1 As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents tpAccounts As System.Windows.Forms.TabPage
    Friend WithEvents mnuSearch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tabSearch As System.Windows.Forms.TabControl
    Friend WithEvents tab1 As System.Windows.Forms.TabPage
    Friend WithEvents cboType As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents TeltanorLabel20 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents cboYear As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents lblFY As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents dtpReqTo As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents TeltanorLabel13 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents dtpReqFrom As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    Friend WithEvents TeltanorLabel23 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel18 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents dtpCutoff As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker2
    ''' <summary>
    ''' A BackgroundWorker runs DoWork off the UI thread, so that work must not touch the form's
    ''' controls directly. Results belong in RunWorkerCompleted or ProgressChanged, which run on the
    ''' UI thread when the worker is started from it.
    ''' </summary>
    Friend WithEvents bgrMasterFiles As System.ComponentModel.BackgroundWorker
    Friend WithEvents cboMyReqs As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents TeltanorLabel1 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtVenNum As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel27 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents cboSite As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents TeltanorLabel28 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents TeltanorLabel2 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents txtVenName As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents TeltanorLabel3 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents cboQueue As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents TeltanorLabel5 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents cboUser As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents TeltanorLabel4 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents cboOriginator As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents TeltanorLabel6 As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents cboWaiting As TELTANORSystem.GUI.Controls.TELTANORComboBox

      ''' <summary>
      ''' Because it is Shared, one proxy is common to every instance of this form and outlives any
      ''' single form. The Dispose above does not release it.
      ''' </summary>
      Private Shared _SearchSocket As TELTANORSocketProxy
End Class
