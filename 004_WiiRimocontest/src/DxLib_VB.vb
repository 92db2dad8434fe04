''' <summary>
''' Collects the Integer constants and native function imports that the rest of the program uses to
''' drive "kdl.dll", all as members of a Module, so other code can call them without qualifying the
''' name. Control flows in one step per call: VB converts the arguments, the native entry point with
''' the same name runs, and its Integer result comes straight back. The module keeps no fields, so
''' whatever state the calls share, such as loaded images, sounds, fonts or the current draw target,
''' lives inside the native library. The constants are compile-time values that fit the Integer
''' parameters of those imports, grouped as status values, modes, input bit masks, key codes,
''' control codes and play types.
''' </summary>
Module DxLib_VB
    ''' <summary>
    ''' Integer here is the 32-bit .NET type, so -1 and 0 can be compared directly with the Integer
    ''' results the imports below return.
    ''' </summary>
    Public Const DXU_ERROR As Integer = (-1)
    Public Const DXU_OK As Integer = (0)
    Public Const DXU_ON As Integer = (1)
    ''' <summary>
    ''' DXU_OFF, DXU_OK, DXU_NULL and DXU_BLACK are all 0, so a test against any one of them also
    ''' matches the other three; the value alone cannot tell them apart.
    ''' </summary>
    Public Const DXU_OFF As Integer = (0)
    Public Const DXU_NULL As Integer = (0)
    Public Const DXU_BLACK As Integer = (0)
    Public Const DXU_WHITE As Integer = (1)
    ''' <summary>
    ''' DXU_CR holds the same value, 13, as DX_CTRL_CODE_CR further down, while DXU_LF has no
    ''' matching control code in this module.
    ''' </summary>
    Public Const DXU_CR As Integer = 13
    Public Const DXU_LF As Integer = 10
    ''' <summary>
    ''' The two draw modes are plain numbers 0 and 1, fitting the single Integer that Dx_SetDrawMode
    ''' takes.
    ''' </summary>
    Public Const DX_DRAWMODE_NEAREST As Integer = (0)
    Public Const DX_DRAWMODE_BILINEAR As Integer = (1)
    ''' <summary>
    ''' Blend modes are consecutive numbers, not bits, so they cannot be combined:
    ''' DX_BLENDMODE_ALPHA Or DX_BLENDMODE_ADD gives 1 Or 2 = 3, which is DX_BLENDMODE_SUB.
    ''' </summary>
    Public Const DX_BLENDMODE_NOBLEND As Integer = (0)
    Public Const DX_BLENDMODE_ALPHA As Integer = (1)
    Public Const DX_BLENDMODE_ADD As Integer = (2)
    Public Const DX_BLENDMODE_SUB As Integer = (3)
    Public Const DX_BLENDMODE_MUL As Integer = (4)
    ''' <summary>
    ''' Character sets are numbered 0 to 2 and are chosen one at a time.
    ''' </summary>
    Public Const DX_CHARSET_DEFAULT As Integer = (0)                      '// デフォルト文字セット
    Public Const DX_CHARSET_SHFTJIS As Integer = (1)                               '// SHIFTJIS文字セット
    Public Const DX_CHARSET_HANGEUL As Integer = (2)                               '// ハングル文字セット
    ''' <summary>
    ''' Font types run 0 to 3, and one of them is passed as the FontType Integer of
    ''' Dx_ChangeFontType or Dx_CreateFontToHandle.
    ''' </summary>
    Public Const DX_FONTTYPE_NORMAL As Integer = (0)                              '// 通常フォント
    Public Const DX_FONTTYPE_EDGE As Integer = (1)                                '// 縁付きフォント
    Public Const DX_FONTTYPE_ANTIALIASING As Integer = (2)                        '// 通常アンチエイリアスフォント
    Public Const DX_FONTTYPE_ANTIALIASING_EDGE As Integer = (3)           '// 縁付きアンチエイリアスフォント
    ''' <summary>
    ''' Only the success value is 0; the other outcomes are negative numbers, so a sign test
    ''' separates them from it.
    ''' </summary>
    Public Const DX_CHANGESCREEN_OK As Integer = (0)
    Public Const DX_CHANGESCREEN_RETURN As Integer = (-1)
    Public Const DX_CHANGESCREEN_DEFAULT As Integer = (-2)
    Public Const DX_CHANGESCREEN_REFRESHNORMAL As Integer = (-3)
    ''' <summary>
    ''' Each DX_DRAWMEM value equals a DX_SCREEN value: BACKBUF and SCREEN_BACK are both -2, WORKBUF
    ''' and SCREEN_WORK both -3, PRIMARYBUF and SCREEN_FRONT both -4. Either name therefore passes
    ''' the same Integer to a call.
    ''' </summary>
    Public Const DX_DRAWMEM_BACKBUF As Integer = (-2)                     '// オフスクリーン
    Public Const DX_DRAWMEM_PRIMARYBUF As Integer = (-4)          '// プライマリバッファ
    Public Const DX_DRAWMEM_WORKBUF As Integer = (-3)                     '// 作業用画面
    ''' <summary>
    ''' The screen selectors are negative, and Dx_SetDrawScreen takes a plain Integer, so nothing in
    ''' the type stops any other number from being passed in their place.
    ''' </summary>
    Public Const DX_SCREEN_FRONT As Integer = (-4)                                        '// おもて画面
    Public Const DX_SCREEN_BACK As Integer = (-2)                         '// 裏(描画対象)画面
    Public Const DX_SCREEN_WORK As Integer = (-3)                         '// 作業用裏画面
    ''' <summary>
    ''' Mask modes are exclusive numbers 0 to 2, not combinable bits.
    ''' </summary>
    Public Const DX_MASKTRANS_WHITE As Integer = (0)                      '// マスク画像の白い部分が抜ける(デフォルト)
    Public Const DX_MASKTRANS_BLACK As Integer = (1)                      '// マスク画像の黒い部分が抜ける
    Public Const DX_MASKTRANS_NONE As Integer = (2)                               '// マスクによる透過なし
    ''' <summary>
    ''' 4097 is DX_INPUT_KEY (4096) Or DX_INPUT_PAD1 (1), so this one value carries both the key
    ''' flag and pad number 1.
    ''' </summary>
    Public Const DX_INPUT_KEY_PAD1 As Integer = (4097)                '/* キー入力の１と方向キーパッドの判定を行う */
    ''' <summary>
    ''' The pad numbers are simply 1 through 8, so pad n is the Integer n.
    ''' </summary>
    Public Const DX_INPUT_PAD1 As Integer = (1)           '/* 方向キーパッド１と判定する */
    Public Const DX_INPUT_PAD2 As Integer = (2)           '/* 方向キーパッド２と判定する */
    Public Const DX_INPUT_PAD3 As Integer = (3)           '/* 方向キーパッド３と判定する */
    Public Const DX_INPUT_PAD4 As Integer = (4)           '/* 方向キーパッド４と判定する */
    Public Const DX_INPUT_PAD5 As Integer = (5)           '/* 方向キーパッド５と判定する */
    Public Const DX_INPUT_PAD6 As Integer = (6)           '/* 方向キーパッド６と判定する */
    Public Const DX_INPUT_PAD7 As Integer = (7)           '/* 方向キーパッド７と判定する */
    Public Const DX_INPUT_PAD8 As Integer = (8)           '/* 方向キーパッド８と判定する */
    ''' <summary>
    ''' 4096 is &amp;H1000, a single bit above the 1 to 8 range of the pad numbers, which is why it
    ''' can be Or'ed with a pad number without disturbing it.
    ''' </summary>
    Public Const DX_INPUT_KEY As Integer = (4096)         '/* キー入力と判定する */
    ''' <summary>
    ''' Each pad input constant from here to DX_PAD_INPUT_XX is a different single bit, 32 in all,
    ''' covering every bit of an Integer from &amp;H1 up to &amp;H80000000. Several can be Or'ed
    ''' into one mask and tested one at a time with And.
    ''' </summary>
    Public Const DX_PAD_INPUT_DOWN As Integer = (&H1)                                             '/* 下ボタン */
    Public Const DX_PAD_INPUT_LEFT As Integer = (&H2)                                             '/* 左ボタン */
    Public Const DX_PAD_INPUT_RIGHT As Integer = (&H4)                                    '/* 右ボタン */
    Public Const DX_PAD_INPUT_UP As Integer = (&H8)                                       '/* 上ボタン  */
    Public Const DX_PAD_INPUT_A As Integer = (&H10)                                       '/* Ａボタン */
    Public Const DX_PAD_INPUT_B As Integer = (&H20)                                       '/* Ｂボタン */
    Public Const DX_PAD_INPUT_C As Integer = (&H40)                                       '/* Ｃボタン */
    Public Const DX_PAD_INPUT_X As Integer = (&H80)                                       '/* Ｘボタン */
    Public Const DX_PAD_INPUT_Y As Integer = (&H100)                                      '/* Ｙボタン */
    Public Const DX_PAD_INPUT_Z As Integer = (&H200)                                      '/* Ｚボタン */
    Public Const DX_PAD_INPUT_L As Integer = (&H400)                                      '/* Ｌボタン */
    Public Const DX_PAD_INPUT_R As Integer = (&H800)                                      '/* Ｒボタン */
    Public Const DX_PAD_INPUT_START As Integer = (&H1000)                                         '/* ＳＴＡＲＴボタン */
    Public Const DX_PAD_INPUT_M As Integer = (&H2000)                                     '/* Ｍボタン */
    Public Const DX_PAD_INPUT_D As Integer = (&H4000)                                     '/* Ｄボタン */
    Public Const DX_PAD_INPUT_F As Integer = (&H8000)                                     '/* Ｆボタン */
    ''' <summary>
    ''' These six carry the position comments, upper-left through right, but their values still
    ''' continue the same one-bit sequence as the lettered buttons around them.
    ''' </summary>
    Public Const DX_PAD_INPUT_G As Integer = (&H10000)                                    '/* 左上ボタン   */
    Public Const DX_PAD_INPUT_H As Integer = (&H20000)                                    '/* 上ボタン     */
    Public Const DX_PAD_INPUT_I As Integer = (&H40000)                                    '/* 右上ボタン   */
    Public Const DX_PAD_INPUT_J As Integer = (&H80000)                                    '/* 左ボタン     */
    Public Const DX_PAD_INPUT_K As Integer = (&H100000)                                   '/* 真ん中ボタン */
    Public Const DX_PAD_INPUT_LL As Integer = (&H200000)                                  '/* 右ボタン     */
    Public Const DX_PAD_INPUT_N As Integer = (&H400000)                                   '/* Ｎボタン */
    Public Const DX_PAD_INPUT_O As Integer = (&H800000)                                   '/* Ｏボタン */
    Public Const DX_PAD_INPUT_P As Integer = (&H1000000)                                  '/* Ｐボタン */
    Public Const DX_PAD_INPUT_RR As Integer = (&H2000000)                                 '/* Ｑボタン */
    Public Const DX_PAD_INPUT_S As Integer = (&H4000000)                                  '/* Ｓボタン */
    Public Const DX_PAD_INPUT_T As Integer = (&H8000000)                                  '/* Ｔボタン */
    Public Const DX_PAD_INPUT_U As Integer = (&H10000000)                                 '/* Ｕボタン */
    Public Const DX_PAD_INPUT_V As Integer = (&H20000000)                                 '/* Ｖボタン */
    Public Const DX_PAD_INPUT_W As Integer = (&H40000000)                                 '/* Ｗボタン */
    ''' <summary>
    ''' The literal &amp;H80000000 is the sign bit, so as an Integer this constant equals
    ''' -2147483648. A state that holds it is negative: test it with (state And DX_PAD_INPUT_XX)
    ''' &lt;&gt; 0, never with &gt; 0.
    ''' </summary>
    Public Const DX_PAD_INPUT_XX As Integer = (&H80000000)                                        '/* Ｘボタン */
    ''' <summary>
    ''' Mouse buttons are bits 1, 2 and 4, so a combined value such as 3 means left and right
    ''' together, and each button is tested with And.
    ''' </summary>
    Public Const DX_MOUSE_INPUT_LEFT As Integer = (&H1)                                   '/* マウスの左ボタン */
    Public Const DX_MOUSE_INPUT_RIGHT As Integer = (&H2)                                  '/* マウスの右ボタン */
    Public Const DX_MOUSE_INPUT_MIDDLE As Integer = (&H4)                                 '/* マウスの中ボタン */
    ''' <summary>
    ''' Key constants are key codes, not character codes: DX_KEY_INPUT_A is &amp;H1E, not 65. A VB
    ''' Char or Asc value therefore cannot stand in for them.
    ''' </summary>
    Public Const DX_KEY_INPUT_BACK As Integer = (&HE)                                             '// バックスペースキー
    Public Const DX_KEY_INPUT_TAB As Integer = (&HF)                                      '// ＴＡＢキー
    Public Const DX_KEY_INPUT_RETURN As Integer = (&H1C)                                  '// エンターキー
    Public Const DX_KEY_INPUT_LSHIFT As Integer = (&H2A)                                  '// 左シフトキー
    Public Const DX_KEY_INPUT_RSHIFT As Integer = (&H36)                                  '// 右シフトキー
    Public Const DX_KEY_INPUT_LCONTROL As Integer = (&H1D)                                '// 左ＣＴＲＬキー
    ''' <summary>
    ''' Right Ctrl, &amp;H9D, is left Ctrl, &amp;H1D, plus &amp;H80. The same &amp;H80 offset links
    ''' left Alt &amp;H38 to right Alt &amp;HB8.
    ''' </summary>
    Public Const DX_KEY_INPUT_RCONTROL As Integer = (&H9D)                                '// 右ＣＴＲＬキー
    Public Const DX_KEY_INPUT_ESCAPE As Integer = (&H1)                                   '// ＥＳＣキー
    Public Const DX_KEY_INPUT_SPACE As Integer = (&H39)                                   '// スペースキー
    ''' <summary>
    ''' The navigation keys from here to DX_KEY_INPUT_DELETE all lie above &amp;H80. For example, UP
    ''' &amp;HC8 is NUMPAD8 &amp;H48 plus &amp;H80, and LEFT &amp;HCB is NUMPAD4 &amp;H4B plus
    ''' &amp;H80.
    ''' </summary>
    Public Const DX_KEY_INPUT_PGUP As Integer = (&HC9)                                    '// ＰａｇｅＵＰキー
    Public Const DX_KEY_INPUT_PGDN As Integer = (&HD1)                                    '// ＰａｇｅＤｏｗｎキー
    Public Const DX_KEY_INPUT_END As Integer = (&HCF)                                     '// ＥＮＤキー
    Public Const DX_KEY_INPUT_HOME As Integer = (&HC7)                                    '// ＨＯＭＥキー
    Public Const DX_KEY_INPUT_LEFT As Integer = (&HCB)                                    '// 左キー
    Public Const DX_KEY_INPUT_UP As Integer = (&HC8)                                              '// 上キー
    Public Const DX_KEY_INPUT_RIGHT As Integer = (&HCD)                                   '// 右キー
    Public Const DX_KEY_INPUT_DOWN As Integer = (&HD0)                                    '// 下キー
    Public Const DX_KEY_INPUT_INSERT As Integer = (&HD2)                                  '// インサートキー
    Public Const DX_KEY_INPUT_DELETE As Integer = (&HD3)                                  '// デリートキー
    ''' <summary>
    ''' Punctuation codes are scattered rather than grouped. COLON &amp;H92 and AT &amp;H91 sit
    ''' above &amp;H80 even though they have no left/right twin.
    ''' </summary>
    Public Const DX_KEY_INPUT_MINUS As Integer = (&HC)                                    '// −キー
    Public Const DX_KEY_INPUT_YEN As Integer = (&H7D)                                     '// ￥キー
    Public Const DX_KEY_INPUT_PERIOD As Integer = (&H34)                                  '// ．キー
    Public Const DX_KEY_INPUT_SLASH As Integer = (&H35)                                   '// ／キー
    Public Const DX_KEY_INPUT_LALT As Integer = (&H38)                                    '// 左ＡＬＴキー
    Public Const DX_KEY_INPUT_RALT As Integer = (&HB8)                                    '// 右ＡＬＴキー
    Public Const DX_KEY_INPUT_SCROLL As Integer = (&H46)                                  '// ScrollLockキー
    Public Const DX_KEY_INPUT_SEMICOLON As Integer = (&H27)                               '// ；キー
    Public Const DX_KEY_INPUT_COLON As Integer = (&H92)                                   '// ：キー
    Public Const DX_KEY_INPUT_LBRACKET As Integer = (&H1A)                                '// ［キー
    Public Const DX_KEY_INPUT_RBRACKET As Integer = (&H1B)                                '// ］キー
    Public Const DX_KEY_INPUT_AT As Integer = (&H91)                                      '// ＠キー
    Public Const DX_KEY_INPUT_BACKSLASH As Integer = (&H2B)                               '// ＼キー
    Public Const DX_KEY_INPUT_COMMA As Integer = (&H33)                                   '// ，キー
    Public Const DX_KEY_INPUT_CAPSLOCK As Integer = (&H3A)                                '// CaspLockキー
    Public Const DX_KEY_INPUT_PAUSE As Integer = (&HC5)                                   '// PauseBreakキー
    ''' <summary>
    ''' Numpad codes follow the keypad rows from top to bottom: 7 to 9 are &amp;H47 to &amp;H49, 4
    ''' to 6 are &amp;H4B to &amp;H4D, 1 to 3 are &amp;H4F to &amp;H51, and 0 is &amp;H52. Adding to
    ''' NUMPAD0 does not give the other digits.
    ''' </summary>
    Public Const DX_KEY_INPUT_NUMPAD0 As Integer = (&H52)                                 '// [0]キー
    Public Const DX_KEY_INPUT_NUMPAD1 As Integer = (&H4F)                                 '// [1]キー
    Public Const DX_KEY_INPUT_NUMPAD2 As Integer = (&H50)                                 '// [2]キー
    Public Const DX_KEY_INPUT_NUMPAD3 As Integer = (&H51)                                 '// [3]キー
    Public Const DX_KEY_INPUT_NUMPAD4 As Integer = (&H4B)                                 '// [4]キー
    Public Const DX_KEY_INPUT_NUMPAD5 As Integer = (&H4C)                                 '// [5]キー
    Public Const DX_KEY_INPUT_NUMPAD6 As Integer = (&H4D)                                 '// [6]キー
    Public Const DX_KEY_INPUT_NUMPAD7 As Integer = (&H47)                                 '// [7]キー
    Public Const DX_KEY_INPUT_NUMPAD8 As Integer = (&H48)                                 '// [8]キー
    Public Const DX_KEY_INPUT_NUMPAD9 As Integer = (&H49)                                 '// [9]キー
    Public Const DX_KEY_INPUT_MULTIPLY As Integer = (&H37)                                        '// [*]キー
    Public Const DX_KEY_INPUT_ADD As Integer = (&H4E)                                     '// [+]キー
    Public Const DX_KEY_INPUT_SUBTRACT As Integer = (&H4A)                                '// [-]キー
    Public Const DX_KEY_INPUT_DECIMAL As Integer = (&H53)                                 '// [.]キー
    ''' <summary>
    ''' Numpad divide &amp;HB5 is SLASH &amp;H35 plus &amp;H80, the same offset seen on the Ctrl and
    ''' Alt pairs.
    ''' </summary>
    Public Const DX_KEY_INPUT_DIVIDE As Integer = (&HB5)                                  '// [/]キー
    ''' <summary>
    ''' Numpad Enter &amp;H9C is RETURN &amp;H1C plus &amp;H80, so the two Enter keys are checked
    ''' separately.
    ''' </summary>
    Public Const DX_KEY_INPUT_NUMPADENTER As Integer = (&H9C)                             '// テンキーのエンターキー
    ''' <summary>
    ''' F1 to F10 run contiguously from &amp;H3B to &amp;H44, but F11 is &amp;H57 and F12 is
    ''' &amp;H58. A loop computing DX_KEY_INPUT_F1 + n reaches &amp;H45 for n = 10, which is not
    ''' F11, so the last two keys need their own constants.
    ''' </summary>
    Public Const DX_KEY_INPUT_F1 As Integer = (&H3B)                                      '// [F1]キー
    Public Const DX_KEY_INPUT_F2 As Integer = (&H3C)                                      '// [F2]キー
    Public Const DX_KEY_INPUT_F3 As Integer = (&H3D)                                      '// [F3]キー
    Public Const DX_KEY_INPUT_F4 As Integer = (&H3E)                                      '// [F4]キー
    Public Const DX_KEY_INPUT_F5 As Integer = (&H3F)                                      '// [F5]キー
    Public Const DX_KEY_INPUT_F6 As Integer = (&H40)                                      '// [F6]キー
    Public Const DX_KEY_INPUT_F7 As Integer = (&H41)                                      '// [F7]キー
    Public Const DX_KEY_INPUT_F8 As Integer = (&H42)                                      '// [F8]キー
    Public Const DX_KEY_INPUT_F9 As Integer = (&H43)                                      '// [F9]キー
    Public Const DX_KEY_INPUT_F10 As Integer = (&H44)                                     '// [F10]キー
    Public Const DX_KEY_INPUT_F11 As Integer = (&H57)                                     '// [F11]キー
    Public Const DX_KEY_INPUT_F12 As Integer = (&H58)                                     '// [F12]キー
    ''' <summary>
    ''' Letter codes follow no alphabetical order (A &amp;H1E, B &amp;H30, C &amp;H2E), so a
    ''' letter's code cannot be derived from DX_KEY_INPUT_A by adding an offset.
    ''' </summary>
    Public Const DX_KEY_INPUT_A As Integer = (&H1E)                                       '// Ａキー
    Public Const DX_KEY_INPUT_B As Integer = (&H30)                                       '// Ｂキー
    Public Const DX_KEY_INPUT_C As Integer = (&H2E)                                       '// Ｃキー
    Public Const DX_KEY_INPUT_D As Integer = (&H20)                                       '// Ｄキー
    Public Const DX_KEY_INPUT_E As Integer = (&H12)                                       '// Ｅキー
    Public Const DX_KEY_INPUT_F As Integer = (&H21)                                       '// Ｆキー
    Public Const DX_KEY_INPUT_G As Integer = (&H22)                                       '// Ｇキー
    Public Const DX_KEY_INPUT_H As Integer = (&H23)                                       '// Ｈキー
    Public Const DX_KEY_INPUT_I As Integer = (&H17)                                       '// Ｉキー
    Public Const DX_KEY_INPUT_J As Integer = (&H24)                                       '// Ｊキー
    Public Const DX_KEY_INPUT_K As Integer = (&H25)                                       '// Ｋキー
    Public Const DX_KEY_INPUT_L As Integer = (&H26)                                       '// Ｌキー
    Public Const DX_KEY_INPUT_M As Integer = (&H32)                                       '// Ｍキー
    Public Const DX_KEY_INPUT_N As Integer = (&H31)                                       '// Ｎキー
    Public Const DX_KEY_INPUT_O As Integer = (&H18)                                       '// Ｏキー
    Public Const DX_KEY_INPUT_P As Integer = (&H19)                                       '// Ｐキー
    Public Const DX_KEY_INPUT_Q As Integer = (&H10)                                       '// Ｑキー
    Public Const DX_KEY_INPUT_R As Integer = (&H13)                                       '// Ｒキー
    Public Const DX_KEY_INPUT_S As Integer = (&H1F)                                       '// Ｓキー
    Public Const DX_KEY_INPUT_T As Integer = (&H14)                                       '// Ｔキー
    Public Const DX_KEY_INPUT_U As Integer = (&H16)                                       '// Ｕキー
    Public Const DX_KEY_INPUT_V As Integer = (&H2F)                                       '// Ｖキー
    Public Const DX_KEY_INPUT_W As Integer = (&H11)                                       '// Ｗキー
    Public Const DX_KEY_INPUT_X As Integer = (&H2D)                                       '// Ｘキー
    Public Const DX_KEY_INPUT_Y As Integer = (&H15)                                       '// Ｙキー
    Public Const DX_KEY_INPUT_Z As Integer = (&H2C)                                       '// Ｚキー
    ''' <summary>
    ''' Digit keys 1 to 9 have code d + 1, so 5 is &amp;H6, and 0 comes after 9 at &amp;HB rather
    ''' than before 1.
    ''' </summary>
    Public Const DX_KEY_INPUT_0 As Integer = (&HB)                                        '// ０キー
    Public Const DX_KEY_INPUT_1 As Integer = (&H2)                                        '// １キー
    Public Const DX_KEY_INPUT_2 As Integer = (&H3)                                        '// ２キー
    Public Const DX_KEY_INPUT_3 As Integer = (&H4)                                        '// ３キー
    Public Const DX_KEY_INPUT_4 As Integer = (&H5)                                        '// ４キー
    Public Const DX_KEY_INPUT_5 As Integer = (&H6)                                        '// ５キー
    Public Const DX_KEY_INPUT_6 As Integer = (&H7)                                        '// ６キー
    Public Const DX_KEY_INPUT_7 As Integer = (&H8)                                        '// ７キー
    Public Const DX_KEY_INPUT_8 As Integer = (&H9)                                        '// ８キー
    Public Const DX_KEY_INPUT_9 As Integer = (&HA)                                        '// ９キー
    ''' <summary>
    ''' Control codes form a separate numbering that overlaps the key codes. &amp;H1C is both
    ''' DX_CTRL_CODE_RIGHT and DX_KEY_INPUT_RETURN, so a value must be read knowing which of the two
    ''' groups it came from.
    ''' </summary>
    Public Const DX_CTRL_CODE_BS As Integer = (&H8)                                               '// Backspace
    Public Const DX_CTRL_CODE_TAB As Integer = (&H9)                                      '// TAB
    Public Const DX_CTRL_CODE_CR As Integer = (&HD)                                       '// Enter
    ''' <summary>
    ''' DX_CTRL_CODE_DEL is &amp;H10, the same number as DX_KEY_INPUT_Q, and is not the ASCII delete
    ''' value.
    ''' </summary>
    Public Const DX_CTRL_CODE_DEL As Integer = (&H10)                                     '// Delete
    ''' <summary>
    ''' LEFT is &amp;H1D and RIGHT is &amp;H1C, so the arrow control codes do not ascend in
    ''' left-right-up-down order. ESC &amp;H1B also equals DX_KEY_INPUT_RBRACKET.
    ''' </summary>
    Public Const DX_CTRL_CODE_LEFT As Integer = (&H1D)                                    '// ←
    Public Const DX_CTRL_CODE_RIGHT As Integer = (&H1C)                                   '// →
    Public Const DX_CTRL_CODE_UP As Integer = (&H1E)                                      '// ↑
    Public Const DX_CTRL_CODE_DOWN As Integer = (&H1F)                                    '// ↓
    Public Const DX_CTRL_CODE_ESC As Integer = (&H1B)                                     '// ESC
    Public Const DX_CTRL_CODE_CMP As Integer = (&H20)
    ''' <summary>
    ''' Play types are built from two bits. DX_PLAYTYPE_LOOP (&amp;H3) is LOOPBIT (&amp;H2) Or
    ''' BACKBIT (&amp;H1), BACK equals BACKBIT alone, and NORMAL has neither bit set. Looping can
    ''' therefore be tested with And DX_PLAYTYPE_LOOPBIT.
    ''' </summary>
    Public Const DX_PLAYTYPE_LOOPBIT As Integer = (&H2)                           '/* ループ再生フラグ */
    Public Const DX_PLAYTYPE_BACKBIT As Integer = (&H1)                           '/* バックグラウンド再生フラグ */
    Public Const DX_PLAYTYPE_NORMAL As Integer = (&H0)                                    '/* ノーマル再生 */
    Public Const DX_PLAYTYPE_BACK As Integer = (&H1)                                      '/* バックグラウンド再生 */
    Public Const DX_PLAYTYPE_LOOP As Integer = (&H3)                                      '/* ループ再生 */
    ''' <summary>
    ''' The two movie play types are 0 and 1. Unlike the sound play types, they are alternatives,
    ''' not bits.
    ''' </summary>
    Public Const DX_MOVIEPLAYTYPE_BCANCEL As Integer = (&H0)              '/* キャンセル入力を行ったら再生を終了する */
    Public Const DX_MOVIEPLAYTYPE_NORMAL As Integer = (&H1)               '/* キャンセル入力を行っても再生を終了しない */
    ''' <summary>
    ''' The three shading modes are exclusive numbers 0 to 2.
    ''' </summary>
    Public Const DX_SHAVEDMODE_NONE As Integer = (0)                              '// シェーディング処理無し
    Public Const DX_SHAVEDMODE_DITHER As Integer = (1)                            '// シェーディング処理ディザ
    Public Const DX_SHAVEDMODE_DIFFUS As Integer = (2)                            '// シェーディング処理誤差拡散法
    ''' <summary>
    ''' The MIDI modes are exclusive numbers 0 and 1.
    ''' </summary>
    Public Const DX_MIDIMODE_MCI As Integer = (0)                         '// ＭＩＤＩ演奏をＭＣＩで行う
    Public Const DX_MIDIMODE_DM As Integer = (1)                          '// ＭＩＤＩ演奏をダイレクトミュージックで行う
    ''' <summary>
    ''' The sound data types are exclusive numbers 0 to 2, one per storage choice.
    ''' </summary>
    Public Const DX_SOUNDDATATYPE_MEMNOPRESS As Integer = (0)     '// サウンドデータを圧縮を展開済みのメモリ上に置いている
    Public Const DX_SOUNDDATATYPE_MEMPRESS As Integer = (1)               '// サウンドデータを圧縮済みのメモリ上に置いている
    Public Const DX_SOUNDDATATYPE_FILE As Integer = (2)                           '// サウンドデータはファイルから直接読み込む
    ''' <summary>
    ''' Every import from here down is a Declare with no Ansi, Unicode or Auto modifier, so String
    ''' arguments go to "kdl.dll" as ANSI text. The DLL is bound when one of its functions is first
    ''' called, and a missing DLL or entry point surfaces as an exception at that call, not at
    ''' startup.
    ''' </summary>
    Public Declare Function Dx_RGB Lib "kdl.dll" (ByVal r As Integer, ByVal g As Integer, ByVal b As Integer) As Integer
    ''' <summary>
    ''' Nothing in this module makes Dx_Init run before the other imports or Dx_End run only once;
    ''' any such order rests with the callers and the native library.
    ''' </summary>
    Public Declare Function Dx_Init Lib "kdl.dll" () As Integer
    Public Declare Function Dx_End Lib "kdl.dll" () As Integer
    Public Declare Function Dx_ProcessMessage Lib "kdl.dll" () As Integer
    Public Declare Function Dx_DrawLine Lib "kdl.dll" (ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, ByVal rgbColor As Integer) As Integer
    ''' <summary>
    ''' FillFlag and the other flag parameters are Integer, not Boolean. Pass DXU_ON or DXU_OFF (1
    ''' or 0), because CInt(True) in VB is -1, not 1.
    ''' </summary>
    Public Declare Function Dx_DrawBox Lib "kdl.dll" (ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, ByVal rgbColor As Integer, ByVal FillFlag As Integer) As Integer
    Public Declare Function Dx_DrawCircle Lib "kdl.dll" (ByVal x As Integer, ByVal y As Integer, ByVal h As Integer, ByVal rgbColor As Integer, ByVal FillFlag As Integer) As Integer
    Public Declare Function Dx_DrawOval Lib "kdl.dll" (ByVal x As Integer, ByVal y As Integer, ByVal rx As Integer, ByVal ry As Integer, ByVal rgbColor As Integer, ByVal FillFlag As Integer) As Integer
    Public Declare Function Dx_DrawTriangle Lib "kdl.dll" (ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, ByVal x3 As Integer, ByVal y3 As Integer, ByVal rgbColor As Integer, ByVal FillFlag As Integer) As Integer
    Public Declare Function Dx_DrawPixel Lib "kdl.dll" (ByVal x As Integer, ByVal y As Integer, ByVal rgbColor As Integer) As Integer
    ''' <summary>
    ''' This path is a ByRef String with no MarshalAs attribute, so it uses the default marshaling a
    ''' Declare applies to ByRef strings, unlike the three imports that set LPStr explicitly.
    ''' </summary>
    Public Declare Function Dx_LoadGraphScreen Lib "kdl.dll" (ByVal x As Integer, ByVal y As Integer, ByRef FileName As String, ByVal TransFlag As Integer) As Integer
    ''' <summary>
    ''' This is one of three imports, with Dx_DrawString and Dx_PlayMusic, whose ByRef String
    ''' parameter carries an explicit LPStr marshaling attribute.
    ''' </summary>
    Public Declare Function Dx_LoadGraph Lib "kdl.dll" (<MarshalAs(UnmanagedType.LPStr)> ByRef FileName As String) As Integer
    Public Declare Function Dx_MakeGraph Lib "kdl.dll" (ByVal SizeX As Integer, ByVal SizeY As Integer) As Integer
    ''' <summary>
    ''' The handle and TransFlag are plain Integers, so VB cannot tell a handle from a flag.
    ''' Swapping the last two arguments compiles without warning.
    ''' </summary>
    Public Declare Function Dx_DrawGraph Lib "kdl.dll" (ByVal x As Integer, ByVal y As Integer, ByVal GrHandle As Integer, ByVal TransFlag As Integer) As Integer
    Public Declare Function Dx_DrawTurnGraph Lib "kdl.dll" (ByVal x As Integer, ByVal y As Integer, ByVal GrHandle As Integer, ByVal TransFlag As Integer) As Integer
    Public Declare Function Dx_DrawExtendGraph Lib "kdl.dll" (ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, ByVal GrHandle As Integer, ByVal TransFlag As Integer) As Integer
    ''' <summary>
    ''' Positions stay Integer while ExtRate and Angle are Double, so scale and rotation can be
    ''' fractional but the target point cannot.
    ''' </summary>
    Public Declare Function Dx_DrawRotaGraph Lib "kdl.dll" (ByVal x As Integer, ByVal y As Integer, ByVal ExtRate As Double, ByVal Angle As Double, ByVal GrHandle As Integer, ByVal TransFlag As Integer, ByVal TurnFlag As Integer) As Integer
    Public Declare Function Dx_DrawRotaGraph2 Lib "kdl.dll" (ByVal x As Integer, ByVal y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal ExtRate As Double, ByVal Angle As Double, ByVal GrHandle As Integer, ByVal TransFlag As Integer, ByVal TurnFlag As Integer) As Integer
    Public Declare Function Dx_DrawModiGraph Lib "kdl.dll" (ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, ByVal x3 As Integer, ByVal y3 As Integer, ByVal x4 As Integer, ByVal y4 As Integer, ByVal GrHandle As Integer, ByVal TransFlag As Integer) As Integer
    ''' <summary>
    ''' Width and Height follow the source corner, and the handle comes after them, ahead of the two
    ''' trailing flags.
    ''' </summary>
    Public Declare Function Dx_DrawRectGraph Lib "kdl.dll" (ByVal DestX As Integer, ByVal DestY As Integer, ByVal SrcX As Integer, ByVal SrcY As Integer, ByVal Width As Integer, ByVal Height As Integer, ByVal GraphHandle As Integer, ByVal TransFlag As Integer, ByVal TurnFlag As Integer) As Integer
    Public Declare Function Dx_DerivationGraph Lib "kdl.dll" (ByVal SrcX As Integer, ByVal SrcY As Integer, ByVal Width As Integer, ByVal Height As Integer, ByVal SrcGraphHandle As Integer) As Integer
    Public Declare Function Dx_GetDrawScreenGraph Lib "kdl.dll" (ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, ByVal GrHandle As Integer) As Integer
    ''' <summary>
    ''' Width and height come from two separate calls, each taking the same handle.
    ''' </summary>
    Public Declare Function Dx_GetGraphSizeX Lib "kdl.dll" (ByVal GrHandle As Integer) As Integer
    Public Declare Function Dx_GetGraphSizeY Lib "kdl.dll" (ByVal GrHandle As Integer) As Integer
    Public Declare Function Dx_InitGraph Lib "kdl.dll" () As Integer
    Public Declare Function Dx_DeleteGraph Lib "kdl.dll" (ByVal GrHandle As Integer) As Integer
    Public Declare Function Dx_SetDrawMode Lib "kdl.dll" (ByVal DrawMode As Integer) As Integer
    ''' <summary>
    ''' BlendMode takes one of the consecutive DX_BLENDMODE values; Pal is an independent Integer
    ''' passed alongside it.
    ''' </summary>
    Public Declare Function Dx_SetDrawBlendMode Lib "kdl.dll" (ByVal BlendMode As Integer, ByVal Pal As Integer) As Integer
    Public Declare Function Dx_SetDrawBright Lib "kdl.dll" (ByVal alpha As Integer) As Integer
    ''' <summary>
    ''' This takes three separate components, unlike the rgbColor parameters elsewhere, which take
    ''' one combined Integer such as Dx_RGB returns.
    ''' </summary>
    Public Declare Function Dx_SetTransrgbColor Lib "kdl.dll" (ByVal Red As Integer, ByVal Green As Integer, ByVal Blue As Integer) As Integer
    Public Declare Function Dx_LoadBlendGraph Lib "kdl.dll" (ByRef FileName As String) As Integer
    Public Declare Function Dx_DrawBlendGraph Lib "kdl.dll" (ByVal x As Integer, ByVal y As Integer, ByVal GrHandle As Integer, ByVal TransFlag As Integer, ByVal BlendGraph As Integer, ByVal BorderParam As Integer, ByVal BorderRange As Integer) As Integer
    Public Declare Function Dx_DrawString Lib "kdl.dll" (ByVal x As Integer, ByVal y As Integer, <MarshalAs(UnmanagedType.LPStr)> ByRef Str As String, ByVal rgbColor As Integer) As Integer
    ''' <summary>
    ''' StrLen is passed separately from Str. Because the text is converted to ANSI, a multibyte
    ''' code page can make the converted byte count differ from Str.Length.
    ''' </summary>
    Public Declare Function Dx_GetDrawStringWidth Lib "kdl.dll" (ByRef Str As String, ByVal StrLen As Integer) As Integer
    Public Declare Function Dx_SetFontSize Lib "kdl.dll" (ByVal FontSize As Integer) As Integer
    Public Declare Function Dx_SetFontThickness Lib "kdl.dll" (ByVal TinckPal As Integer) As Integer
    Public Declare Function Dx_ChangeFont Lib "kdl.dll" (ByRef FontName As String) As Integer
    Public Declare Function Dx_ChangeFontType Lib "kdl.dll" (ByVal FontType As Integer) As Integer
    ''' <summary>
    ''' FontType here takes one of the DX_FONTTYPE values, while Size and Thinck are free Integers.
    ''' </summary>
    Public Declare Function Dx_CreateFontToHandle Lib "kdl.dll" (ByRef FontName As String, ByVal Size As Integer, ByVal Thinck As Integer, ByVal FontType As Integer) As Integer
    Public Declare Function Dx_DeleteFontToHandle Lib "kdl.dll" (ByVal FontHandle As Integer) As Integer
    ''' <summary>
    ''' The ToHandle variants match their plain counterparts with one extra FontHandle Integer added
    ''' as the last parameter.
    ''' </summary>
    Public Declare Function Dx_DrawStringToHandle Lib "kdl.dll" (ByVal x As Integer, ByVal y As Integer, ByRef Str As String, ByVal rgbColor As Integer, ByVal FontHandle As Integer) As Integer
    Public Declare Function Dx_GetDrawStringWidthToHandle Lib "kdl.dll" (ByRef Str As String, ByVal StrLen As Integer, ByVal FontHandle As Integer) As Integer
    Public Declare Function Dx_InitFontToHandle Lib "kdl.dll" () As Integer
    ''' <summary>
    ''' Only one String is passed, so any numbers must be built into the text in VB before the call.
    ''' </summary>
    Public Declare Function Dx_printfDx Lib "kdl.dll" (ByRef Str As String) As Integer
    Public Declare Function Dx_clsDx Lib "kdl.dll" () As Integer
    ''' <summary>
    ''' The screen size and rgbColorBitNum are given together in one call.
    ''' </summary>
    Public Declare Function Dx_SetGraphMode Lib "kdl.dll" (ByVal SizeX As Integer, ByVal SizeY As Integer, ByVal rgbColorBitNum As Integer) As Integer
    Public Declare Function Dx_SetDrawArea Lib "kdl.dll" (ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer) As Integer
    Public Declare Function Dx_ClearDrawScreen Lib "kdl.dll" () As Integer
    ''' <summary>
    ''' Same three Integer parameters as Dx_RGB, returning a single Integer color.
    ''' </summary>
    Public Declare Function Dx_GetrgbColor Lib "kdl.dll" (ByVal Red As Integer, ByVal Green As Integer, ByVal Blue As Integer) As Integer
    ''' <summary>
    ''' This single Integer is where the negative DX_SCREEN values fit.
    ''' </summary>
    Public Declare Function Dx_SetDrawScreen Lib "kdl.dll" (ByVal DrawScreen As Integer) As Integer
    Public Declare Function Dx_ScreenFlip Lib "kdl.dll" () As Integer
    ''' <summary>
    ''' InputType in the joypad calls below is an Integer that the DX_INPUT values, such as
    ''' DX_INPUT_PAD1 = 1, fit.
    ''' </summary>
    Public Declare Function Dx_GetJoypadNum Lib "kdl.dll" () As Integer
    ''' <summary>
    ''' The Integer result can be masked with the single-bit DX_PAD_INPUT constants. Remember that
    ''' bit 31 makes it negative.
    ''' </summary>
    Public Declare Function Dx_GetJoypadInputState Lib "kdl.dll" (ByVal InputType As Integer) As Integer
    Public Declare Function Dx_GetJoypadAnalogInputX Lib "kdl.dll" (ByVal InputType As Integer) As Integer
    Public Declare Function Dx_GetJoypadAnalogInputY Lib "kdl.dll" (ByVal InputType As Integer) As Integer
    Public Declare Function Dx_GetJoypadAnalogInputRightX Lib "kdl.dll" (ByVal InputType As Integer) As Integer
    Public Declare Function Dx_GetJoypadAnalogInputRightY Lib "kdl.dll" (ByVal InputType As Integer) As Integer
    ''' <summary>
    ''' Power and Time are passed as plain Integers, after the InputType that selects the pad.
    ''' </summary>
    Public Declare Function Dx_StartJoypadVibration Lib "kdl.dll" (ByVal InputType As Integer, ByVal Power As Integer, ByVal Time As Integer) As Integer
    Public Declare Function Dx_StopJoypadVibration Lib "kdl.dll" (ByVal InputType As Integer) As Integer
    Public Declare Function Dx_SetMouseDispFlag Lib "kdl.dll" (ByVal DispFlag As Integer) As Integer
    Public Declare Function Dx_GetMousePointX Lib "kdl.dll" () As Integer
    Public Declare Function Dx_GetMousePointY Lib "kdl.dll" () As Integer
    Public Declare Function Dx_SetMousePoint Lib "kdl.dll" (ByVal PointX As Integer, ByVal PointY As Integer) As Integer
    ''' <summary>
    ''' The result can be tested with And against DX_MOUSE_INPUT_LEFT, RIGHT and MIDDLE.
    ''' </summary>
    Public Declare Function Dx_GetMouseInput Lib "kdl.dll" () As Integer
    Public Declare Function Dx_GetMouseWheelRotVol Lib "kdl.dll" () As Integer
    Public Declare Function Dx_CheckHitKeyAll Lib "kdl.dll" () As Integer
    ''' <summary>
    ''' KeyCode takes DX_KEY_INPUT codes, not character codes, as the constants above show.
    ''' </summary>
    Public Declare Function Dx_CheckHitKey Lib "kdl.dll" (ByVal KeyCode As Integer) As Integer
    ''' <summary>
    ''' The Integer returned can be compared with the DX_CTRL_CODE values, which overlap the key
    ''' code numbers.
    ''' </summary>
    Public Declare Function Dx_GetInputChar Lib "kdl.dll" (ByVal DeleteFlag As Integer) As Integer
    Public Declare Function Dx_GetInputCharWait Lib "kdl.dll" (ByVal DeleteFlag As Integer) As Integer
    Public Declare Function Dx_ClearInputCharBuf Lib "kdl.dll" () As Integer
    Public Declare Function Dx_WaitTimer Lib "kdl.dll" (ByVal timer As Integer) As Integer
    Public Declare Function Dx_WaitVSync Lib "kdl.dll" (ByVal yncNum As Integer) As Integer
    Public Declare Function Dx_WaitKey Lib "kdl.dll" () As Integer
    ''' <summary>
    ''' The count is a 32-bit Integer. If two readings straddle the Integer limit, subtracting them
    ''' in VB raises OverflowException unless integer overflow checks are turned off.
    ''' </summary>
    Public Declare Function Dx_GetNowCount Lib "kdl.dll" () As Integer
    Public Declare Function Dx_CheckSound Lib "kdl.dll" () As Integer
    Public Declare Function Dx_StopSound Lib "kdl.dll" () As Integer
    Public Declare Function Dx_LoadSoundMem Lib "kdl.dll" (ByRef FileName As String) As Integer
    ''' <summary>
    ''' PlayType takes DX_PLAYTYPE_NORMAL, BACK or LOOP, which are built from the two play bits.
    ''' </summary>
    Public Declare Function Dx_PlaySoundMem Lib "kdl.dll" (ByVal SoundHandle As Integer, ByVal PlayType As Integer) As Integer
    Public Declare Function Dx_CheckSoundMem Lib "kdl.dll" (ByVal SoundHandle As Integer) As Integer
    Public Declare Function Dx_StopSoundMem Lib "kdl.dll" (ByVal SoundHandle As Integer) As Integer
    Public Declare Function Dx_DeleteSoundMem Lib "kdl.dll" (ByVal SoundHandle As Integer) As Integer
    Public Declare Function Dx_InitSoundMem Lib "kdl.dll" () As Integer
    ''' <summary>
    ''' The value comes before the handle in this call and in the next two. Both are Integers, so
    ''' swapping them compiles silently.
    ''' </summary>
    Public Declare Function Dx_SetPanSoundMem Lib "kdl.dll" (ByVal PanPal As Integer, ByVal SoundHandle As Integer) As Integer
    Public Declare Function Dx_ChangeVolumeSoundMem Lib "kdl.dll" (ByVal VolumePal As Integer, ByVal SoundHandle As Integer) As Integer
    Public Declare Function Dx_SetFrequencySoundMem Lib "kdl.dll" (ByVal FrequencyPal As Integer, ByVal SoundHandle As Integer) As Integer
    ''' <summary>
    ''' The third import with an explicit LPStr on its path. Its PlayType takes the same DX_PLAYTYPE
    ''' values as Dx_PlaySoundMem.
    ''' </summary>
    Public Declare Function Dx_PlayMusic Lib "kdl.dll" (<MarshalAs(UnmanagedType.LPStr)> ByRef FileName As String, ByVal PlayType As Integer) As Integer
    Public Declare Function Dx_CheckMusic Lib "kdl.dll" () As Integer
    Public Declare Function Dx_StopMusic Lib "kdl.dll" () As Integer
    Public Declare Function Dx_SetVolumeMusic Lib "kdl.dll" (ByVal Volume As Integer) As Integer
    ''' <summary>
    ''' Dx_GetRand and Dx_SRand both name their single parameter RandMax and pass it as a plain
    ''' Integer.
    ''' </summary>
    Public Declare Function Dx_GetRand Lib "kdl.dll" (ByVal RandMax As Integer) As Integer
    Public Declare Function Dx_SRand Lib "kdl.dll" (ByVal RandMax As Integer) As Integer
    ''' <summary>
    ''' Flag is an Integer, so pass DXU_ON or DXU_OFF rather than a converted Boolean.
    ''' </summary>
    Public Declare Function Dx_ChangeWindowMode Lib "kdl.dll" (ByVal Flag As Integer) As Integer
    Public Declare Function Dx_SetWindowText Lib "kdl.dll" (ByRef WindowText As String) As Integer
    Public Declare Function Dx_SetWindowSizeChangeEnableFlag Lib "kdl.dll" (ByVal Flag As Integer) As Integer
    ''' <summary>
    ''' ExRate is a Double here, while Dx_PlayMovie below takes its ExRate as an Integer, so only
    ''' whole numbers reach that call.
    ''' </summary>
    Public Declare Function Dx_SetWindowSizeExtendRate Lib "kdl.dll" (ByVal ExRate As Double) As Integer
    Public Declare Function Dx_PlayMovie Lib "kdl.dll" (ByRef FileName As String, ByVal ExRate As Integer, ByVal PlayType As Integer) As Integer
    ''' <summary>
    ''' The movie calls below take the same Integer handle type as the graphics calls, and
    ''' Dx_SeekMovieToGraph adds a Time Integer after it.
    ''' </summary>
    Public Declare Function Dx_PlayMovieToGraph Lib "kdl.dll" (ByVal GraphHandle As Integer) As Integer
    Public Declare Function Dx_PauseMovieToGraph Lib "kdl.dll" (ByVal GraphHandle As Integer) As Integer
    Public Declare Function Dx_SeekMovieToGraph Lib "kdl.dll" (ByVal GraphHandle As Integer, ByVal Time As Integer) As Integer
    Public Declare Function Dx_GetMovieStateToGraph Lib "kdl.dll" (ByVal GraphHandle As Integer) As Integer
    ''' <summary>
    ''' The V variants keep the same parameter order as Dx_DrawString and Dx_DrawStringToHandle, but
    ''' use default ByRef String marshaling without LPStr.
    ''' </summary>
    Public Declare Function Dx_DrawVString Lib "kdl.dll" (ByVal x As Integer, ByVal y As Integer, ByRef Str As String, ByVal rgbColor As Integer) As Integer
    Public Declare Function Dx_DrawVStringToHandle Lib "kdl.dll" (ByVal x As Integer, ByVal y As Integer, ByRef Str As String, ByVal rgbColor As Integer, ByVal FontHandle As Integer) As Integer
    ''' <summary>
    ''' The four corners come first and the file name last, passed ByRef with default marshaling.
    ''' </summary>
    Public Declare Function Dx_SaveDrawScreen Lib "kdl.dll" (ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, ByRef FileName As String) As Integer
    ''' <summary>
    ''' Its one Integer parameter is passed straight through.
    ''' </summary>
    Public Declare Function Dx_ClsDrawScreen Lib "kdl.dll" (ByVal x As Integer) As Integer
End Module
