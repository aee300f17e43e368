''' <summary>
''' Sizes in pixels of the font icons (FontIcons.IconFontHelper.GetIcon).
''' </summary>
Public Enum appFontSize
    FontSizeNormal = 16
End Enum
