' Declares the state of the main window class: a handful of private scalar fields plus the
' controls, menus, dialogs and printing objects the window works with. Each control field is
' Friend WithEvents, so any method in the class with a Handles clause naming one of them is bound
' to whatever instance that field currently holds, and code anywhere in the same assembly can
' reach it. Nothing is created here; every reference field starts as Nothing and every Byte as 0,
' so the objects must be created and assigned before any handler or method touches them, or a
' NullReferenceException follows. Being Partial, these declarations join the class's other
' declarations into a single Form type.
Imports System.Drawing.Printing

Namespace shadow_2005
Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Dim at class level makes this Private. It starts as Nothing, so reading it before any
    ''' assignment must allow for Nothing: Len returns 0 for it, but calling a String method on it
    ''' throws.
    ''' </summary>
    Dim load_save_filenama As String
    ''' <summary>
    ''' Byte fields hold 0 to 255 and start at 0. Unless integer overflow checks are turned off for
    ''' the project, storing a result outside that range throws OverflowException instead of
    ''' wrapping. For example, 255 + 1 throws, and so does any negative value.
    ''' </summary>
    Dim print_type As Byte
    Dim promise As Byte
    ''' <summary>
    ''' rr, gg and bb have the same 0 to 255 range and zero start as the Byte fields above, and all
    ''' three stay 0 until assigned.
    ''' </summary>
    Dim rr As Byte
    Dim gg As Byte
    Dim bb As Byte
    ''' <summary>
    ''' Friend WithEvents means a handler written as Handles MenuItem2.Click follows the field.
    ''' Reassigning the field moves the binding to the new MenuItem, and setting it to Nothing ends
    ''' it.
    ''' </summary>
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem62 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Four more private strings. Like load_save_filenama, each is Nothing until assigned.
    ''' </summary>
    Dim neen As String
    Dim aeen As String
    Dim ueen As String
    Dim ceen As String
    Friend WithEvents MenuItem60 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Components added to an IContainer are disposed together when the container itself is
    ''' disposed.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents pb_main As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' A scroll bar's Value stays between Minimum and Maximum, but user scrolling can only reach
    ''' Maximum - LargeChange + 1. For example, Maximum 100 with LargeChange 10 tops out at 91, so
    ''' any mapping from Value to a drawing offset needs that bound.
    ''' </summary>
    Friend WithEvents vb_vsb As System.Windows.Forms.VScrollBar
    Friend WithEvents vb_hsb As System.Windows.Forms.HScrollBar
    Friend WithEvents mpan As System.Windows.Forms.Panel
    Friend WithEvents zoomin_but As System.Windows.Forms.Button
    Friend WithEvents zoomout_but As System.Windows.Forms.Button
    ''' <summary>
    ''' A MainMenu appears only once it is assigned to the form's Menu property. A MenuItem with
    ''' children raises Popup just before its submenu opens, which is the point at which the Checked
    ''' or Enabled state of the child items can be refreshed.
    ''' </summary>
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents fm As System.Windows.Forms.MenuItem
    Friend WithEvents fm_open As System.Windows.Forms.MenuItem
    Friend WithEvents fm_save As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents fm_quit As System.Windows.Forms.MenuItem
    Friend WithEvents fp As System.Windows.Forms.MenuItem
    Friend WithEvents fp_sg As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A ContextMenu opens when a control that has it assigned as its ContextMenu is right-clicked,
    ''' or when Show(control, point) is called. Its SourceControl property tells a handler which
    ''' control opened it.
    ''' </summary>
    Friend WithEvents rc_menu As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents mt As System.Windows.Forms.MenuItem
    Friend WithEvents mt_mftc As System.Windows.Forms.MenuItem
    Friend WithEvents sop_lab As System.Windows.Forms.Label
    ''' <summary>
    ''' Enabled and Visible on a GroupBox apply to everything inside it, so the buttons and labels
    ''' placed in time_box are hidden or disabled along with it.
    ''' </summary>
    Friend WithEvents time_box As System.Windows.Forms.GroupBox
    Friend WithEvents hr_but As System.Windows.Forms.Button
    Friend WithEvents hl_but As System.Windows.Forms.Button
    Friend WithEvents hlab As System.Windows.Forms.Label
    Friend WithEvents mr_but As System.Windows.Forms.Button
    Friend WithEvents ml_but As System.Windows.Forms.Button
    Friend WithEvents mbut As System.Windows.Forms.Label
    Friend WithEvents mr2_but As System.Windows.Forms.Button
    Friend WithEvents ml2_but As System.Windows.Forms.Button
    Friend WithEvents dlab As System.Windows.Forms.Label
    Friend WithEvents mlab As System.Windows.Forms.Label
    Friend WithEvents pro_lab As System.Windows.Forms.Label
    Friend WithEvents dtm As System.Windows.Forms.MenuItem
    Friend WithEvents ttm As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents pcto As System.Windows.Forms.MenuItem
    Friend WithEvents sco As System.Windows.Forms.MenuItem
    Friend WithEvents mt_mdtp As System.Windows.Forms.MenuItem
    Friend WithEvents ubcl As System.Windows.Forms.MenuItem
    Friend WithEvents utth As System.Windows.Forms.MenuItem
    Friend WithEvents sttag As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem18 As System.Windows.Forms.MenuItem
    Friend WithEvents ltp As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
    Friend WithEvents pzm As System.Windows.Forms.MenuItem
    Friend WithEvents tdate_lab As System.Windows.Forms.Label
    Friend WithEvents MenuItem20 As System.Windows.Forms.MenuItem
    Friend WithEvents zct1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem21 As System.Windows.Forms.MenuItem
    Friend WithEvents me_ect As System.Windows.Forms.MenuItem
    Friend WithEvents st_menu As System.Windows.Forms.MenuItem
    Friend WithEvents par_menu As System.Windows.Forms.MenuItem
    Friend WithEvents atree_m As System.Windows.Forms.MenuItem
    Friend WithEvents del_mt As System.Windows.Forms.MenuItem
    Friend WithEvents ipff As System.Windows.Forms.MenuItem
    Friend WithEvents ppfc As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' ShowDialog returns DialogResult.OK only when the user confirms a file. After Cancel,
    ''' FileName still holds whatever it held before, so the result has to be checked before
    ''' FileName is used.
    ''' </summary>
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents pmen As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Calling Print raises BeginPrint, then PrintPage once per page, then EndPrint. PrintPage
    ''' keeps repeating only while its handler sets e.HasMorePages to True. For a two-page job, the
    ''' handler sets True on its first call and False on its second.
    ''' </summary>
    Friend WithEvents pdoc As System.Drawing.Printing.PrintDocument
    ''' <summary>
    ''' The PrintDialog edits the PrinterSettings of the PrintDocument assigned to its Document
    ''' property. ShowDialog throws if neither Document nor PrinterSettings has been set.
    ''' </summary>
    Friend WithEvents pdia As System.Windows.Forms.PrintDialog
    Friend WithEvents sdw As System.Windows.Forms.MenuItem
    Friend WithEvents ap_menu As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem35 As System.Windows.Forms.MenuItem
    Friend WithEvents are_menu As System.Windows.Forms.MenuItem
    Friend WithEvents warn_lab As System.Windows.Forms.Label
    ''' <summary>
    ''' The twelve labels below are declared out of calendar order. Declaration order has no effect
    ''' on where they appear or on tab order, since Location, TabIndex and the order they are added
    ''' to a Controls collection decide those.
    ''' </summary>
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents dec_k As System.Windows.Forms.Label
    Friend WithEvents feb_k As System.Windows.Forms.Label
    Friend WithEvents oct_k As System.Windows.Forms.Label
    Friend WithEvents mar_k As System.Windows.Forms.Label
    Friend WithEvents sep_k As System.Windows.Forms.Label
    Friend WithEvents apr_k As System.Windows.Forms.Label
    Friend WithEvents aug_k As System.Windows.Forms.Label
    Friend WithEvents may_k As System.Windows.Forms.Label
    Friend WithEvents jul_k As System.Windows.Forms.Label
    Friend WithEvents jun_k As System.Windows.Forms.Label
    Friend WithEvents jan_k As System.Windows.Forms.Label
    Friend WithEvents nov_k As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    ''' <summary>
    ''' This is a SaveFileDialog. OverwritePrompt defaults to True, so picking an existing file asks
    ''' the user for confirmation before ShowDialog returns OK.
    ''' </summary>
    Friend WithEvents ifd As System.Windows.Forms.SaveFileDialog
    Friend WithEvents MenuItem32 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem36 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem37 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem40 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem41 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem42 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem43 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem44 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A StatusBar draws its panels only when ShowPanels is True. Otherwise it shows just its Text,
    ''' and the StatusBarPanel fields have no visible effect.
    ''' </summary>
    Friend WithEvents stat_bar As System.Windows.Forms.StatusBar
    ''' <summary>
    ''' Each StatusBarPanel's width comes from its Width and AutoSize settings. Panels set to Spring
    ''' share whatever width the fixed and content-sized panels leave over.
    ''' </summary>
    Friend WithEvents sbar1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbar2 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbar3 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbar4 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents MenuItem50 As System.Windows.Forms.MenuItem
    Friend WithEvents stw As System.Windows.Forms.MenuItem
    Friend WithEvents sg As System.Windows.Forms.MenuItem
    Friend WithEvents gs1 As System.Windows.Forms.MenuItem
    Friend WithEvents gs2 As System.Windows.Forms.MenuItem
    Friend WithEvents gs5 As System.Windows.Forms.MenuItem
    Friend WithEvents gs10 As System.Windows.Forms.MenuItem
    Friend WithEvents harea As System.Windows.Forms.MenuItem
    Friend WithEvents darea As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem26 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem29 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem31 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem39 As System.Windows.Forms.MenuItem
    Friend WithEvents cp As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem52 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem61 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A MenuItem can show a check mark, and RadioCheck draws it as a dot. Nothing in MenuItem
    ''' keeps a group down to one checked item, so that rule lives entirely in the code that sets
    ''' Checked.
    ''' </summary>
    Friend WithEvents ith_25p As System.Windows.Forms.MenuItem
    Friend WithEvents ith_33p As System.Windows.Forms.MenuItem
    Friend WithEvents ith_50p As System.Windows.Forms.MenuItem
    Friend WithEvents ith_100p As System.Windows.Forms.MenuItem
    Friend WithEvents ith_2m As System.Windows.Forms.MenuItem
    Friend WithEvents ith_5m As System.Windows.Forms.MenuItem
    Friend WithEvents ith_10m As System.Windows.Forms.MenuItem
    Friend WithEvents ics_10p As System.Windows.Forms.MenuItem
    Friend WithEvents ics_25p As System.Windows.Forms.MenuItem
    Friend WithEvents ics_33p As System.Windows.Forms.MenuItem
    Friend WithEvents ics_50p As System.Windows.Forms.MenuItem
    Friend WithEvents ics_100p As System.Windows.Forms.MenuItem
    Friend WithEvents ics_2m As System.Windows.Forms.MenuItem
    Friend WithEvents ics_3m As System.Windows.Forms.MenuItem
    Friend WithEvents ics_5m As System.Windows.Forms.MenuItem
    Friend WithEvents ics_10m As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem47 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem48 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem49 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem51 As System.Windows.Forms.MenuItem
    Friend WithEvents ith_m As System.Windows.Forms.MenuItem
    Friend WithEvents ics_m As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem46 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem54 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem55 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem56 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem59 As System.Windows.Forms.MenuItem
    Friend WithEvents ust As System.Windows.Forms.MenuItem
    Friend WithEvents ult As System.Windows.Forms.MenuItem
    Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents MenuItem57 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem58 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A TreeView's SelectedNode is Nothing until a node is selected, and AfterSelect fires only
    ''' after the selection changes. Code that reads SelectedNode therefore has to handle Nothing.
    ''' </summary>
    Friend WithEvents tv As System.Windows.Forms.TreeView
    Friend WithEvents mpan2 As System.Windows.Forms.Panel
    Friend WithEvents Button5 As System.Windows.Forms.Button
    ''' <summary>
    ''' A Splitter resizes the control docked just before it in docking order, and it only works
    ''' while docked itself. Changing the order in which tv, mpan2 and the splitter are docked
    ''' changes which control it resizes.
    ''' </summary>
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents ssi As System.Windows.Forms.MenuItem
    Friend WithEvents aeb As System.Windows.Forms.MenuItem
    Friend WithEvents apb As System.Windows.Forms.MenuItem
    Friend WithEvents sca As System.Windows.Forms.MenuItem
    Friend WithEvents cmp As System.Windows.Forms.MenuItem
    Friend WithEvents scm As System.Windows.Forms.MenuItem
    Friend WithEvents lctt As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem67 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem68 As System.Windows.Forms.MenuItem
    Friend WithEvents dtb As System.Windows.Forms.MenuItem
    Friend WithEvents vm As System.Windows.Forms.MenuItem
    Friend WithEvents tm As System.Windows.Forms.MenuItem
    Friend WithEvents sm As System.Windows.Forms.MenuItem
    Friend WithEvents ms As System.Windows.Forms.MenuItem
    Friend WithEvents om As System.Windows.Forms.MenuItem
    Friend WithEvents hm As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents aso_pan As System.Windows.Forms.Panel
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A NumericUpDown Value is a Decimal. Setting it outside Minimum to Maximum throws
    ''' ArgumentOutOfRangeException, while typed input is clamped. With the default range of 0 to
    ''' 100, assigning 150 in code throws.
    ''' </summary>
    Friend WithEvents sdbox As System.Windows.Forms.NumericUpDown
    Friend WithEvents MenuItem30 As System.Windows.Forms.MenuItem
    Friend WithEvents spg As System.Windows.Forms.MenuItem
    Friend WithEvents apo As System.Windows.Forms.MenuItem
    Friend WithEvents adj_label1 As System.Windows.Forms.Label
    Friend WithEvents adj_label2 As System.Windows.Forms.Label
    Friend WithEvents aso_menu As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents zwm As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents oaw As System.Windows.Forms.MenuItem
    Friend WithEvents rc_et As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem22 As System.Windows.Forms.MenuItem
    Friend WithEvents exp_ts As System.Windows.Forms.MenuItem
    Friend WithEvents exp_dts As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents ssd As System.Windows.Forms.MenuItem
    Friend WithEvents hov As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' These three panels, like sbar1 to sbar4 and StatusBarPanel1, appear only while stat_bar has
    ''' ShowPanels set to True. Their order on screen follows the order of the bar's Panels
    ''' collection, not declaration order.
    ''' </summary>
    Friend WithEvents sb_sarea As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sb_oarea As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sb_area As System.Windows.Forms.StatusBarPanel
    Friend WithEvents MenuItem23 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem24 As System.Windows.Forms.MenuItem
    Friend WithEvents sdv As System.Windows.Forms.MenuItem
    Friend WithEvents osao As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem25 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem28 As System.Windows.Forms.MenuItem
    Friend WithEvents ubso As System.Windows.Forms.MenuItem
    Friend WithEvents stm_lab As System.Windows.Forms.Label
    Friend WithEvents gs250 As System.Windows.Forms.MenuItem
    Friend WithEvents yr_lab As System.Windows.Forms.Label
    Friend WithEvents nu_lab As System.Windows.Forms.Label
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents adj_ao As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem33 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem34 As System.Windows.Forms.MenuItem
    Friend WithEvents ehgt As System.Windows.Forms.MenuItem
    Friend WithEvents ear As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem45 As System.Windows.Forms.MenuItem
    Friend WithEvents rc_eon As System.Windows.Forms.MenuItem
    Friend WithEvents rc_eoh As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem38 As System.Windows.Forms.MenuItem
    Friend WithEvents xatso_menu As System.Windows.Forms.MenuItem
    Friend WithEvents baxo_menu As System.Windows.Forms.MenuItem
    Friend WithEvents hoasox As System.Windows.Forms.MenuItem
    Friend WithEvents boxo As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' The Visible and Text of a Label can change at any time. Because it is declared here rather
    ''' than created on demand, warn2_lab keeps its place in the layout while hidden.
    ''' </summary>
    Friend WithEvents warn2_lab As System.Windows.Forms.Label
    Friend WithEvents MenuItem53 As System.Windows.Forms.MenuItem
    Friend WithEvents sl1 As System.Windows.Forms.MenuItem
    Friend WithEvents sl2 As System.Windows.Forms.MenuItem
    Friend WithEvents sl3 As System.Windows.Forms.MenuItem
    Friend WithEvents sl4 As System.Windows.Forms.MenuItem
    Friend WithEvents sl5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem27 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' PerformClick on any MenuItem raises its Click event just as if the user had chosen it, so a
    ''' menu's handler can be reached from code without duplicating its body.
    ''' </summary>
    Friend WithEvents rtc_lao As System.Windows.Forms.MenuItem
End Class
End Namespace
