''' <summary>
''' MainForm.ShownForm の値(画面番号)
''' </summary>
Public Enum FormNo As Short
    GameTittle = 0      'タイトル画面
    SelectChar = 1      'キャラ選択画面
End Enum
