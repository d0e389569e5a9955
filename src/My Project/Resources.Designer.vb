Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>A strongly-typed resource class, for looking up localized strings, etc.</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("ZallaLor.VocabularyWF5.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property BadImage() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BadImage", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Book_Green() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Book_Green", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Book_Green32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Book_Green32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Book_Open() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Book_Open", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Clear16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Clear16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Clock() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Clock", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Cloze16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cloze16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Collapse_All() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Collapse_All", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Copy16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Copy16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Cut16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cut16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property DB_First() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DB_First", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property DB_Last() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DB_Last", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property DB_Next() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DB_Next", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property DB_Previous() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DB_Previous", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property DefaultHeaderImage() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DefaultHeaderImage", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property DefaultPicture() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DefaultPicture", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Delete_Red16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Delete_Red16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Editor1_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Editor1_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Editor2_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Editor2_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Editor3_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Editor3_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Editor4_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Editor4_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Ellipsis2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ellipsis2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Execute16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Execute16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property ExecuteAll16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ExecuteAll16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Expand_All() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Expand_All", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property ExportList16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ExportList16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Fax() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Fax", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property FillDown16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FillDown16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property FillDown16b() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FillDown16b", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Filter() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Filter", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Filter16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Filter16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Folder_Edit() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Folder_Edit", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Folder_Open() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Folder_Open", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Font() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Font", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Help16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Help16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property ImageDecrease() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ImageDecrease", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property ImageError() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ImageError", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property ImageIncrease() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ImageIncrease", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Image_Compress() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image_Compress", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property ImportList() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ImportList", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property ImportList16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ImportList16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property InsertRow16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("InsertRow16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property MagicDistiller32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MagicDistiller32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property MagicTextDistiller() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MagicTextDistiller", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property New16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Open() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Open", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Open16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Open16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property OpenAppend16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("OpenAppend16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property OpenAppend32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("OpenAppend32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Options() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Options", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Options16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Options16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property PagesCollated() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PagesCollated", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property PagesUncollated() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PagesUncollated", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Parsing16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Parsing16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Paste() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Paste", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Paste16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Paste16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property PasteImage16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PasteImage16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Print() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Print", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Print16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Print16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property PrintAllPages() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PrintAllPages", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property PrintCustomRange() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PrintCustomRange", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property PrintEvenPages() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PrintEvenPages", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property PrintOddPages() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PrintOddPages", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Print_View16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Print_View16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Printer2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Printer2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property PrinterDefault() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PrinterDefault", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Redo16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Redo16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Refresh16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Refresh16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property RemoveRow16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RemoveRow16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Reset() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Reset", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property RibbonCalligraphy1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RibbonCalligraphy1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property RibbonCalligraphy2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RibbonCalligraphy2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property RibbonCircleAndStripes() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RibbonCircleAndStripes", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property RibbonCircuit() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RibbonCircuit", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property RibbonClouds() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RibbonClouds", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property RibbonDoodleCircles() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RibbonDoodleCircles", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property RibbonDoodleDiamonds() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RibbonDoodleDiamonds", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property RibbonGeometry() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RibbonGeometry", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property RibbonLunchBox() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RibbonLunchBox", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property RibbonSchoolStuff() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RibbonSchoolStuff", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property RibbonSpring() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RibbonSpring", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property RibbonStars() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RibbonStars", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property RibbonStraws() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RibbonStraws", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property RibbonTreeRings() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RibbonTreeRings", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property RibbonUnderwater() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RibbonUnderwater", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Save16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Save16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property SaveOptions() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SaveOptions", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Save_As16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Save_As16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Save_As_Template16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Save_As_Template16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Search16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Search16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Select_All16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Select_All16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Spell_Check() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Spell_Check", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Spell_Check16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Spell_Check16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Symbol_Insert16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Symbol_Insert16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Thesaurus() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Thesaurus", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Thesaurus16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Thesaurus16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property TickRed16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TickRed16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Undo16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Undo16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property Update64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Update64", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property WindowTheme() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("WindowTheme", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property activateall16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("activateall16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property activateall16fade() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("activateall16fade", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property charactermap() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("charactermap", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property dbTable_Edit16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("dbTable_Edit16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property deactivateall16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("deactivateall16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property directionEW() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("directionEW", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property directionNESW() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("directionNESW", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property directionNS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("directionNS", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property directionNWSE() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("directionNWSE", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property directionSENW() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("directionSENW", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property directionSN() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("directionSN", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property directionSWNE() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("directionSWNE", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property directionWE() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("directionWE", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property insert16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("insert16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property kitten1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("kitten1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property localhelp() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("localhelp", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property localhelphot() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("localhelphot", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property select_all() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("select_all", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>Looks up a localized resource of type System.Drawing.Bitmap.</summary>
        Friend ReadOnly Property unselect_all() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("unselect_all", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
