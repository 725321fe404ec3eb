' Stand-in for Word's object model (Microsoft.Office.Interop.Word): the enumerations the add-in names,
' with Word's own values.

Namespace Microsoft.Office.Interop.Word

    ''' <summary>
    ''' Each enumeration holds only some of Word's members, so code that names a member Word has but
    ''' this file lacks fails to compile here; names that share a value, such as wdGoToFirst and
    ''' wdGoToAbsolute or wdAuto and wdNoHighlight, stay equal as in Word.
    ''' </summary>
    Public Enum WdUnits
        wdCharacter = 1
        wdWord = 2
        wdSentence = 3
        wdParagraph = 4
        wdLine = 5
        wdStory = 6
        wdScreen = 7
        wdSection = 8
        wdColumn = 9
        wdRow = 10
        wdWindow = 11
        wdCell = 12
        wdTable = 15
    End Enum

    Public Enum WdGoToItem
        wdGoToBookmark = -1
        wdGoToSection = 0
        wdGoToPage = 1
        wdGoToTable = 2
        wdGoToLine = 3
        wdGoToField = 7
        wdGoToGraphic = 8
        wdGoToObject = 9
        wdGoToHeading = 11
    End Enum

    Public Enum WdGoToDirection
        wdGoToFirst = 1
        wdGoToLast = -1
        wdGoToNext = 2
        wdGoToPrevious = 3
        wdGoToAbsolute = 1
        wdGoToRelative = 2
    End Enum

    Public Enum WdSaveFormat
        wdFormatDocument = 0
        wdFormatTemplate = 1
        wdFormatText = 2
        wdFormatTextLineBreaks = 3
        wdFormatDOSText = 4
        wdFormatRTF = 6
        wdFormatUnicodeText = 7
        wdFormatHTML = 8
        wdFormatXMLDocument = 12
        wdFormatXMLDocumentMacroEnabled = 13
        wdFormatXMLTemplate = 14
        wdFormatXMLTemplateMacroEnabled = 15
        wdFormatDocumentDefault = 16
        wdFormatPDF = 17
    End Enum

    Public Enum WdLineWidth
        wdLineWidth025pt = 2
        wdLineWidth050pt = 4
        wdLineWidth075pt = 6
        wdLineWidth100pt = 8
        wdLineWidth150pt = 12
        wdLineWidth225pt = 18
        wdLineWidth300pt = 24
        wdLineWidth450pt = 36
        wdLineWidth600pt = 48
    End Enum

    Public Enum WdLineStyle
        wdLineStyleNone = 0
        wdLineStyleSingle = 1
        wdLineStyleDot = 2
        wdLineStyleDashSmallGap = 3
        wdLineStyleDashLargeGap = 4
        wdLineStyleDouble = 7
    End Enum

    Public Enum WdReplace
        wdReplaceNone = 0
        wdReplaceOne = 1
        wdReplaceAll = 2
    End Enum

    Public Enum WdFindWrap
        wdFindStop = 0
        wdFindContinue = 1
        wdFindAsk = 2
    End Enum

    Public Enum WdParagraphAlignment
        wdAlignParagraphLeft = 0
        wdAlignParagraphCenter = 1
        wdAlignParagraphRight = 2
        wdAlignParagraphJustify = 3
        wdAlignParagraphDistribute = 4
    End Enum

    Public Enum WdHeaderFooterIndex
        wdHeaderFooterPrimary = 1
        wdHeaderFooterFirstPage = 2
        wdHeaderFooterEvenPages = 3
    End Enum

    Public Enum WdBuiltInProperty
        wdPropertyTitle = 1
        wdPropertySubject = 2
        wdPropertyAuthor = 3
        wdPropertyKeywords = 4
        wdPropertyComments = 5
        wdPropertyPages = 14
        wdPropertyWords = 15
        wdPropertyCharacters = 16
        wdPropertyLines = 23
        wdPropertyParas = 24
    End Enum

    Public Enum WdWindowState
        wdWindowStateNormal = 0
        wdWindowStateMaximize = 1
        wdWindowStateMinimize = 2
    End Enum

    Public Enum WdRecoveryType
        wdPasteDefault = 0
        wdFormatOriginalFormatting = 16
        wdFormatPlainText = 22
    End Enum

    Public Enum WdOutlineLevel
        wdOutlineLevel1 = 1
        wdOutlineLevel2 = 2
        wdOutlineLevel3 = 3
        wdOutlineLevel4 = 4
        wdOutlineLevel5 = 5
        wdOutlineLevel6 = 6
        wdOutlineLevel7 = 7
        wdOutlineLevel8 = 8
        wdOutlineLevel9 = 9
        wdOutlineLevelBodyText = 10
    End Enum

    Public Enum WdCellVerticalAlignment
        wdCellAlignVerticalTop = 0
        wdCellAlignVerticalCenter = 1
        wdCellAlignVerticalBottom = 3
    End Enum

    Public Enum WdVerticalAlignment
        wdAlignVerticalTop = 0
        wdAlignVerticalCenter = 1
        wdAlignVerticalJustify = 2
        wdAlignVerticalBottom = 3
    End Enum

    Public Enum WdAlertLevel
        wdAlertsNone = 0
        wdAlertsMessageBox = -2
        wdAlertsAll = -1
    End Enum

    Public Enum WdViewType
        wdNormalView = 1
        wdOutlineView = 2
        wdPrintView = 3
        wdPrintPreview = 4
        wdMasterView = 5
        wdWebView = 6
        wdReadingView = 7
    End Enum

    Public Enum WdTaskPanes
        wdTaskPaneFormatting = 0
        wdTaskPaneRevealFormatting = 12
        wdTaskPaneNav = 26
    End Enum

    Public Enum WdInformation
        wdActiveEndAdjustedPageNumber = 1
        wdActiveEndSectionNumber = 2
        wdActiveEndPageNumber = 3
        wdNumberOfPagesInDocument = 4
        wdWithInTable = 12
    End Enum

    Public Enum WdBorderType
        wdBorderTop = -1
        wdBorderLeft = -2
        wdBorderBottom = -3
        wdBorderRight = -4
        wdBorderHorizontal = -5
        wdBorderVertical = -6
    End Enum

    Public Enum WdWordDialog
        wdDialogEditLinks = 124
        wdDialogFormatFont = 174
        wdDialogToolsAutoCorrect = 378
        wdDialogFormatEncloseCharacters = 1162
    End Enum

    Public Enum WdTextureIndex
        wdTextureNone = 0
        wdTexture10Percent = 100
        wdTextureSolid = 1000
    End Enum

    Public Enum WdSpecialPane
        wdPaneNone = 0
    End Enum

    Public Enum WdPaperTray
        wdPrinterDefaultBin = 0
    End Enum

    Public Enum WdMovementType
        wdMove = 0
        wdExtend = 1
    End Enum

    Public Enum WdCompatibility
        wdDontBalanceSingleByteDoubleByteWidth = 16
        wdDisableOTKerning = 66
    End Enum

    Public Enum WdBreakType
        wdSectionBreakNextPage = 2
        wdSectionBreakContinuous = 3
        wdLineBreak = 6
        wdPageBreak = 7
        wdColumnBreak = 8
    End Enum

    Public Enum WdShowFilter
        wdShowFilterStylesAvailable = 0
        wdShowFilterStylesInUse = 1
        wdShowFilterStylesAll = 2
        wdShowFilterFormattingInUse = 3
        wdShowFilterFormattingAvailable = 4
        wdShowFilterFormattingRecommended = 5
    End Enum

    Public Enum WdSeparatorType
        wdSeparatorHyphen = 0
        wdSeparatorPeriod = 1
        wdSeparatorColon = 2
        wdSeparatorEmDash = 3
        wdSeparatorEnDash = 4
    End Enum

    Public Enum WdSectionStart
        wdSectionContinuous = 0
        wdSectionNewColumn = 1
        wdSectionNewPage = 2
        wdSectionEvenPage = 3
        wdSectionOddPage = 4
    End Enum

    Public Enum WdPageFit
        wdPageFitNone = 0
        wdPageFitFullPage = 1
        wdPageFitBestFit = 2
        wdPageFitTextFit = 3
    End Enum

    Public Enum WdOrientation
        wdOrientPortrait = 0
        wdOrientLandscape = 1
    End Enum

    Public Enum WdNewDocumentType
        wdNewBlankDocument = 0
        wdNewWebPage = 1
        wdNewEmailMessage = 2
    End Enum

    Public Enum WdLineSpacing
        wdLineSpaceSingle = 0
        wdLineSpace1pt5 = 1
        wdLineSpaceDouble = 2
        wdLineSpaceAtLeast = 3
        wdLineSpaceExactly = 4
        wdLineSpaceMultiple = 5
    End Enum

    Public Enum WdLineEndingType
        wdCRLF = 0
        wdCROnly = 1
        wdLFOnly = 2
    End Enum

    Public Enum WdLayoutMode
        wdLayoutModeDefault = 0
        wdLayoutModeGrid = 1
    End Enum

    Public Enum WdInlineShapeType
        wdInlineShapeEmbeddedOLEObject = 1
        wdInlineShapeLinkedOLEObject = 2
        wdInlineShapePicture = 3
        wdInlineShapeLinkedPicture = 4
        wdInlineShapeOLEControlObject = 5
        wdInlineShapeHorizontalLine = 6
        wdInlineShapeChart = 12
        wdInlineShapeSmartArt = 15
    End Enum

    Public Enum WdGutterStyle
        wdGutterPosLeft = 0
        wdGutterPosTop = 1
        wdGutterPosRight = 2
    End Enum

    Public Enum WdColorIndex
        wdAuto = 0
        wdBlack = 1
        wdBlue = 2
        wdTurquoise = 3
        wdBrightGreen = 4
        wdPink = 5
        wdRed = 6
        wdYellow = 7
        wdWhite = 8
        wdNoHighlight = 0
    End Enum

    Public Enum WdColor
        wdColorAutomatic = -16777216
        wdColorBlack = 0
        wdColorWhite = 16777215
        wdColorRed = 255
        wdColorBlue = 16711680
        wdColorGray25 = 12632256
    End Enum

    Public Enum WdCollapseDirection
        wdCollapseEnd = 0
        wdCollapseStart = 1
    End Enum

    Public Enum WdNumberType
        wdNumberParagraph = 1
        wdNumberListNum = 2
        wdNumberAllNumbers = 3
    End Enum

    Public Enum WdPrintOutRange
        wdPrintAllDocument = 0
        wdPrintSelection = 1
        wdPrintCurrentPage = 2
        wdPrintFromTo = 3
        wdPrintRangeOfPages = 4
    End Enum

    Public Enum WdThemeColorIndex
        wdNotThemeColor = -1
        wdThemeColorMainDark1 = 0
        wdThemeColorMainLight1 = 1
    End Enum

    Public Enum WdUnderline
        wdUnderlineNone = 0
        wdUnderlineSingle = 1
    End Enum

    Public Enum WdPageNumberStyle
        wdPageNumberStyleArabic = 0
        wdPageNumberStyleUppercaseRoman = 1
        wdPageNumberStyleLowercaseRoman = 2
        wdPageNumberStyleUppercaseLetter = 3
        wdPageNumberStyleLowercaseLetter = 4
    End Enum

    Public Enum WdPageNumberAlignment
        wdAlignPageNumberLeft = 0
        wdAlignPageNumberCenter = 1
        wdAlignPageNumberRight = 2
    End Enum

    Public Enum WdStoryType
        wdMainTextStory = 1
        wdPrimaryHeaderStory = 7
        wdPrimaryFooterStory = 9
        wdTextFrameStory = 5
    End Enum

    Public Enum WdUndefined
        wdUndefined = 9999999
    End Enum

    Public Enum WdPasteDataType
        wdPasteEnhancedMetafile = 9
    End Enum

End Namespace
