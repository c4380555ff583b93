' Stand-in for the host program's editing window: the page's boxes, the page canvas and the
' selected box's tabs. See the README.
Public Class EditorForm
    Inherits Form
    Private ReadOnly m_page As Page
    Private ReadOnly m_list As New ListView With {.Dock = DockStyle.Left, .Width = 110, .MultiSelect = False, .HideSelection = False}
    Private ReadOnly m_thumbs As New ImageList With {.ImageSize = New Size(64, 53), .ColorDepth = ColorDepth.Depth32Bit}
    Private ReadOnly m_canvas As New Canvas With {.Dock = DockStyle.Fill, .BackColor = Color.White}
    Private ReadOnly m_tabs As New TabControl With {.Dock = DockStyle.Right, .Width = 400}
    Private ReadOnly m_boxTab As New TabPage("Box") With {.AutoScroll = True}
    Private ReadOnly m_grid As New PropertyGrid With {.Dock = DockStyle.Fill}
    Private ReadOnly m_options As New HostTab, m_actions As New HostTab, m_rollOver As New HostTab, m_position As New HostTab, m_link As New HostTab
    Private ReadOnly m_linkTab As New TabPage("Link")
    Private m_selected As PageBox

    ''' <summary>A panel that paints without flicker.</summary>
    Private Class Canvas
        Inherits Panel
        Public Sub New()
            DoubleBuffered = True
        End Sub
    End Class

    Public Sub New(ByVal page As Page)
        m_page = page
        Text = "Host - " & page.Kernel.PageFilename
        Size = New Size(1080, 700)
        m_list.LargeImageList = m_thumbs
        m_tabs.TabPages.Add(m_boxTab)
        AddTab("Properties", m_grid)
        AddTab("Options", m_options)
        AddTab("Actions", m_actions)
        AddTab("Roll over", m_rollOver)
        AddTab("Position", m_position)
        m_tabs.TabPages.Add(m_linkTab)
        Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 34}
        AddButton(buttons, "New box", Sub() ShowBoxes(m_page.InsertBox()))
        AddButton(buttons, "Duplicate", Sub() If m_selected IsNot Nothing Then ShowBoxes(m_page.Duplicate(m_selected)))
        AddButton(buttons, "Save", Sub() m_page.Save())
        AddButton(buttons, "Export", Sub() m_page.Export(Path.ChangeExtension(m_page.Kernel.PageFilename, ".html")))
        Controls.AddRange({m_canvas, m_tabs, m_list, buttons})
        AddHandler m_list.SelectedIndexChanged, Sub() If m_list.SelectedIndices.Count > 0 Then SelectBox(m_page.Boxes(m_list.SelectedIndices(0)))
        AddHandler m_canvas.Paint, AddressOf PaintPage
        AddHandler m_grid.PropertyValueChanged, Sub() m_canvas.Invalidate()
        AddHandler m_page.Kernel.PropertyChanged, AddressOf BoxChanged
        ShowBoxes(m_page.Boxes.FirstOrDefault())
    End Sub

    Private Sub AddTab(ByVal title As String, ByVal content As Control)
        Dim tab As New TabPage(title)
        tab.Controls.Add(content)
        m_tabs.TabPages.Add(tab)
    End Sub

    Private Shared Sub AddButton(ByVal bar As FlowLayoutPanel, ByVal title As String, ByVal action As Action)
        Dim button As New Button With {.Text = title, .AutoSize = True}
        AddHandler button.Click, Sub() action()
        bar.Controls.Add(button)
    End Sub

    Private Function Thumbnail(ByVal pb As PageBox) As Bitmap
        Dim bmp As New Bitmap(m_thumbs.ImageSize.Width, m_thumbs.ImageSize.Height)
        pb.Box.DrawThumbnail(Graphics.FromImage(bmp), bmp.Width, bmp.Height)
        Return bmp
    End Function

    ''' <summary>Fills the list with the page's boxes and selects one.</summary>
    Private Sub ShowBoxes(ByVal selected As PageBox)
        m_list.Items.Clear()
        m_thumbs.Images.Clear()
        For Each pb As PageBox In m_page.Boxes
            m_thumbs.Images.Add(Thumbnail(pb))
            m_list.Items.Add(pb.Name, m_thumbs.Images.Count - 1)
        Next
        If selected IsNot Nothing Then m_list.Items(m_page.Boxes.IndexOf(selected)).Selected = True
        m_canvas.Invalidate()
    End Sub

    Private Sub SelectBox(ByVal pb As PageBox)
        m_selected = pb
        pb.Box.OnActivated()
        m_boxTab.Controls.Clear()
        pb.Box.ShowTabElement(m_boxTab)
        m_grid.SelectedObject = pb.Box.GetPropertyClass()
        pb.Box.SetTabOptions(m_options)
        pb.Box.SetTabActions(m_actions)
        pb.Box.SetTabRollOver(m_rollOver)
        pb.Box.SetTabPosition(m_position)
        m_link.Text = "Link of " & pb.Name & ": the host's own link settings"
        m_linkTab.Controls.Clear()
        m_linkTab.Controls.Add(CType(pb.Box.GetTabLink(m_link), Control))
        m_canvas.Invalidate()
    End Sub

    Private Sub PaintPage(ByVal sender As Object, ByVal e As PaintEventArgs)
        For Each pb As PageBox In m_page.Boxes
            pb.Box.Draw(e.Graphics, pb.X, pb.Y, pb.Obj.w, pb.Obj.h)
            If pb Is m_selected Then ControlPaint.DrawFocusRectangle(e.Graphics, New Rectangle(pb.X - 2, pb.Y - 2, pb.Obj.w + 4, pb.Obj.h + 4))
        Next
    End Sub

    ''' <summary>A box has regenerated its picture: its thumbnail and the canvas are repainted.</summary>
    Private Sub BoxChanged(ByVal objectName As String)
        Dim pb As PageBox = m_page.Find(objectName)
        If pb Is Nothing Then Return
        m_thumbs.Images(m_page.Boxes.IndexOf(pb)) = Thumbnail(pb)
        m_list.Invalidate()
        m_canvas.Invalidate()
    End Sub
End Class
