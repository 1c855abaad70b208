' Plain data classes for wall blocks, their footing, backfill layers and color settings, shaped
' for XmlSerializer. Each public field maps to the element named in its attribute, and its
' initializer supplies the value kept when that element is absent. LBlock, SLBlock and ArbBlock
' each add their own settings object to BlockInfo and name their own root element, while NakaUra
' and Color_Root hold nested lists. Readers and writers must keep these element names unchanged,
' or existing XML will load with defaults.
Imports System.Xml.Serialization

Public Class Footing
    <XmlElement("種類")> Public FTp As Integer = 0
    <XmlElement("幅")> Public Fb As Double = 0
    <XmlElement("高さ")> Public Fh As Double = 0
    <XmlElement("ハンチ")> Public Fs As Double = 0
End Class

Public Class KakuHachi
    <XmlElement("設置SW")> Public KHSw As Integer = 0
    <XmlElement("前壁厚")> Public Sf As Double = 0
    <XmlElement("後壁厚")> Public Sb As Double = 0
    <XmlElement("左側壁厚")> Public Sl As Double = 0
    <XmlElement("右側壁厚")> Public Sr As Double = 0
    <XmlElement("法平方向隔壁厚")> Public Kl As Double = 0
    <XmlElement("法直方向隔壁厚")> Public Kb As Double = 0
    <XmlElement("ハンチ高さ")> Public S As Double = 0
    <XmlElement("高さ")> Public H As Double = 0
    <XmlElement("位置")> Public Z As Double = 0
    <XmlElement("隔壁SW")> Public HmKSw As Integer = 0
End Class

Public Class NakaUra
    ''' <summary>
    ''' A List marked XmlElement is written as repeated 部材要素 elements placed directly inside the
    ''' parent, with no wrapper element around them.
    ''' </summary>
    <XmlElement("部材要素")> Public NZ As List(Of NakaUraZai) = New List(Of NakaUraZai)
    <XmlElement("層厚設定")> Public SlTSw As Integer = 0
    Public Sub New()
        NZ.Clear()
    End Sub
End Class
Public Class NakaUraZai
    <XmlElement("名称")> Public Name As String = ""
    ''' <summary>
    ''' XmlArray with XmlArrayItem wraps the values: one 隔室 element containing one 層厚 child per
    ''' Double, so a list of two values gives two 層厚 children.
    ''' </summary>
    <XmlArray("隔室"), XmlArrayItem("層厚")> Public SlT As List(Of Double) = New List(Of Double)
    <XmlElement("単重")> Public Ng As Double = 0
    ''' <summary>
    ''' These color fields default to 255, while those in ColorSettingContents default to 0, so the
    ''' two classes load differently when the color elements are missing.
    ''' </summary>
    <XmlElement("R")> Public R As Integer = 255
    <XmlElement("G")> Public G As Integer = 255
    <XmlElement("B")> Public B As Integer = 255
    <XmlElement("A")> Public A As Double = 1.0

    Public Sub New()
        SlT.Clear()
    End Sub
End Class

''' <summary>
''' XmlRoot sets the document element name only when an LBlock is serialized as the root object;
''' when nested, the containing member's element name applies.
''' </summary>
<XmlRoot("L型")> Public Class LBlock
    Inherits BlockInfo

    <XmlElement("基本条件")> Public LBK As LBlockKihon = New LBlockKihon
    <XmlElement("フーチング")> Public F As Footing = New Footing
    <XmlElement("裏込材")> Public U As NakaUra = New NakaUra

End Class

Public Class LBlockKihon
    <XmlElement("幅")> Public B As Double = 0
    <XmlElement("前壁厚")> Public Sf As Double = 0 'Sf 前壁厚
    <XmlElement("延長")> Public L As Double = 0
    <XmlElement("高さ")> Public H As Double = 0
    <XmlElement("底版厚")> Public Bp As Double = 0
    <XmlElement("ハンチ")> Public Hn As Double = 0
    <XmlElement("扶壁背面高")> Public FhBh As Double = 0
    <XmlElement("扶壁頂長")> Public FhTL As Double = 0
    <XmlElement("扶壁厚")> Public FhT As Double = 0
    ''' <summary>
    ''' Defaults to 1 rather than 0 when the element is missing, as Hk does in ArbBlockKihon.
    ''' </summary>
    <XmlElement("扶壁数")> Public nF As Integer = 1
    ''' <summary>
    ''' Ls has no attribute but is still serialized, under the element name Ls, because
    ''' XmlSerializer includes every public field not marked XmlIgnore.
    ''' </summary>
    Public Ls As Double = 0
End Class

<XmlRoot("傾斜型L型")> Public Class SLBlock
    Inherits BlockInfo

    <XmlElement("基本条件")> Public SLBK As SLBlockKihon = New SLBlockKihon
    <XmlElement("裏込材")> Public U As NakaUra = New NakaUra

End Class
Public Class SLBlockKihon
    <XmlElement("幅")> Public B As Double = 0
    <XmlElement("前壁厚")> Public Sf As Double = 0
    <XmlElement("前壁鉛直部高")> Public SfVh As Double = 0
    <XmlElement("前壁傾斜部水平距離")> Public SfSb As Double = 0
    <XmlElement("延長")> Public L As Double = 0
    <XmlElement("高さ")> Public H As Double = 0
    <XmlElement("底版厚")> Public Bp As Double = 0
    <XmlElement("ハンチ")> Public Hn As Double = 0
    <XmlElement("扶壁背面控除高")> Public FhSh As Double = 0
    <XmlElement("扶壁天端控除長")> Public FhSb As Double = 0
    <XmlElement("扶壁厚")> Public FhT As Double = 0
    <XmlElement("扶壁数")> Public nF As Integer = 1
    Public Ls As Double = 0
End Class

<XmlRoot("任意形状")> Public Class ArbBlock
    Inherits BlockInfo

    <XmlElement("基本条件")> Public ABK As ArbBlockKihon = New ArbBlockKihon

End Class

Public Class ArbBlockKihon
    <XmlElement("延長")> Public L As Double = 0
    <XmlElement("延長方向")> Public Hk As Integer = 1
    ''' <summary>
    ''' Each point is a repeated 構成点 element holding X, Y and Z, and the list keeps the order of
    ''' those elements in the XML.
    ''' </summary>
    <XmlElement("構成点")> Public Pnt As List(Of ArbBlockPoint) = New List(Of ArbBlockPoint)

    Public Sub New()
        Pnt.Clear()
    End Sub
End Class

Public Class ArbBlockPoint
    <XmlElement("X")> Public X As Double = 0
    <XmlElement("Y")> Public Y As Double = 0
    <XmlElement("Z")> Public Z As Double = 0
End Class

Public Class Color_Root
    ''' <summary>
    ''' With no XmlRoot attribute, the root element takes the class name Color_Root when this object
    ''' is serialized as a document.
    ''' </summary>
    <XmlElement("色設定")> Public cs As ColorSetting = New ColorSetting
End Class
Public Class ColorSetting
    ''' <summary>
    ''' Body and NakaUra are written as repeated elements with no wrapper, so XML with no 本体
    ''' elements leaves Body empty.
    ''' </summary>
    <XmlElement("本体")> Public Body As List(Of ColorSettingContents) = New List(Of ColorSettingContents)
    <XmlElement("中詰裏込材")> Public NakaUra As List(Of ColorSettingContents) = New List(Of ColorSettingContents)

    Public Sub New()
        Body.Clear()
        NakaUra.Clear()
    End Sub
End Class
Public Class ColorSettingContents
    <XmlElement("名称")> Public Name As String = ""
    <XmlElement("単重")> Public Wt As Double = 0
    <XmlElement("R")> Public R As Integer = 0
    <XmlElement("G")> Public G As Integer = 0
    <XmlElement("B")> Public B As Integer = 0
End Class
