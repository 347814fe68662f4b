/*
 * Builds the editor's whole control tree and client markup each time the child controls are
 * created. A language switch fills the shared label fields, then a design-style switch fills the
 * shared layout and colour fields. Everything built afterwards reads those fields, so both
 * switches must run first. The method then builds a three-row outer table (the two toolbar rows,
 * the editable DIV, and a mode-tab strip), then hidden HTML fragments for the table menu, the
 * colour picker and four dialogs. Almost every generated handler first calls setActiveEditor and
 * names functions and element ids prefixed with ClientID or the editable DIV's ClientID. It ends
 * by registering hidden form fields and calling AddClientScript.
 */
using System;
using System.Web;
using System.Web.UI;
using System.Web.UI.Design;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using System.Drawing;
using System.Drawing.Design;
using System.IO;

namespace EasyWebEditorControl
{
    public partial class EasyWebEdit : WebControl, INamingContainer
    {
        /// <summary>
        /// Framework override, called when ASP.NET needs the child controls. Besides building
        /// children it also assigns many label and layout fields of this partial class, which stay
        /// set after it returns.
        /// </summary>
        protected override void CreateChildControls()
        {
            // Clearing first drops every child a previous run added, including the LiteralControl
            // fragments and the image-dialog container. Without it a repeated call would render
            // them twice. The reused table fields are not children of this control directly; they
            // have their rows cleared separately further down.
            this.Controls.Clear();

            // Chooses the text for toolbar tooltips, table-menu entries and dialog captions. There
            // is no default case, so an unmatched language value leaves every label at whatever it
            // held before this call. The compiler rejects duplicate case labels, so the LANGUAGE
            // constants are distinct; the per-language layout overrides in the next switch
            // therefore match at most once. strPrint is assigned only in the Turkish, Icelandic
            // and Persian cases.
            switch (language)
            {
                // English. No design-style branch overrides the table-menu width for it, so it
                // gets the base width: 170 in the small contemporary, classic and default styles,
                // 210 in the big contemporary style.
                case LANGUAGE_ENGLISH:
                    // The labels from Cut to Horizontal Row are passed to CreateCommandButton as
                    // the second argument of the toolbar buttons built further down. The Undo and
                    // Redo labels go to the two goHistory buttons.
                    strCut = "Cut";
                    strCopy = "Copy";
                    strPaste = "Paste";
                    strPasteFromWord = "Paste from Word";
                    strUndo = "Undo";
                    strRedo = "Redo";
                    strLeftJustify = "Left Justify";
                    strCenter = "Center";
                    strRightJustify = "Right Justify";
                    strBoldText = "Bold Text";
                    strItalicText = "Italic Text";
                    strUnderlineText = "Underline Text";
                    strInsertNumberedList = "Insert Numbered List";
                    strInsertUnorderedList = "Insert Unordered List";
                    strIndentText = "Indent Text";
                    strOutdentText = "Outdent Text";
                    strForegroundColor = "Foreground Color";
                    strBackgroundColor = "Background Color";
                    strGuidelinesOnOff = "Guidelines on/off";
                    // The other cases must assign this label and every other field in this block.
                    // A case that skipped a field would keep the value left by an earlier call.
                    strToggleBrP = "Toggle <P>/<BR>";
                    strSubscriptText = "Subscript Text";
                    strSuperscriptText = "Superscript Text";
                    strInsertImage = "Insert Image";
                    strInsertTable = "Insert Table";
                    strCreateLink = "Create Link";
                    strHorizontalRow = "Horizontal Row";
                    strStyle = "Style";
                    strFont = "Font";
                    strSize = "Size";
                    strNormal = "Normal";
                    strNone = "None";
                    // The labels from Images source to Border, plus Width, Height, Rows and the
                    // colour captions, are written into the dialogs' HTML, each followed by a
                    // colon inside a FONT element.
                    strImageSource = "Images source";
                    strAlternativeText = "Alternative text";
                    strHeight = "Height";
                    strWidth = "Width";
                    strAlignment = "Alignment";
                    strHorizontalSpace = "Horizontal space";
                    strVerticalSpace = "Vertical space";
                    strBorder = "Border";
                    // Cancel and Apply become the value attribute of dialog buttons, which is
                    // written between single quotes. A translation used here must therefore
                    // contain no apostrophe, or the attribute ends early.
                    strCancel = "Cancel";
                    strApply = "Apply";
                    // Left and Right (with Center) are the option texts of the alignment lists in
                    // the table, cell and image dialogs. The option values stay fixed, so
                    // translating these changes only what the user sees.
                    strLeft = "Left";
                    strRight = "Right";
                    strSelectAFile = "Select a file";
                    strRootDirectory = "Root Directory";
                    strUploadAFile = "Upload a file";
                    strCreateNewFolder = "Create new folder";
                    strFileName = "File name";
                    strModified = "Modified";
                    strAction = "Action";
                    strDelete = "Delete";
                    strRename = "Rename";
                    strView = "View";
                    strUpdate = "Update";
                    // Rows through Cell spacing caption the inputs of the Insert Table dialog.
                    // Border size is also reused in the image dialog.
                    strRows = "Rows";
                    strColumns = "Columns";
                    strTableAttributes = "Table attributes";
                    strBorderSize = "Border size";
                    strBorderColor = "Border color";
                    strCellPadding = "Cell padding";
                    strCellSpacing = "Cell spacing";
                    // These two labels serve twice: with "..." appended as table-menu entries, and
                    // unchanged as the titles of the edit-table and edit-cell dialogs.
                    strEditTableProperties = "Edit table properties";
                    strEditCellProperties = "Edit cell properties";
                    // Insert column to the right through Decrease column span are the remaining
                    // table-menu entries. They appear in the same order as rows 3 to 10 of
                    // myMenuItems.
                    strInsertColumnRight = "Insert column to the right";
                    strInsertColumnLeft = "Insert column to the left";
                    strInsertRowAbove = "Insert row above";
                    strInsertRowBelow = "Insert row below";
                    strDeleteRow = "Delete row";
                    strDeleteColumn = "Delete column";
                    strIncreaseColumnSpan = "Increase column span";
                    strDecreaseColumnSpan = "Decrease column span";
                    // Caption of the cell dialog's alignment list, whose option values are None,
                    // Left, Center and Right.
                    strHorizontalAlignment = "Horizontal alignment";
                    break;
                // Spanish. The small contemporary, classic and default styles widen the table menu
                // to 200 for it; the big style keeps 210.
                case LANGUAGE_SPANISH:
                    strCut = "Cortar";
                    strCopy = "Copiar";
                    strPaste = "Pegar";
                    strPasteFromWord = "Copiar a Word";
                    strUndo = "Deshacer";
                    strRedo = "Rehacer";
                    strLeftJustify = "Alinear a la izquierda";
                    strCenter = "Centrar";
                    strRightJustify = "Alinear a la derecha";
                    strBoldText = "Negrita";
                    strItalicText = "Cursiva";
                    strUnderlineText = "Subrayado";
                    strInsertNumberedList = "Insertar lista numerada";
                    strInsertUnorderedList = "Insertar lista con viñetas";
                    strIndentText = "Aumentar sangría";
                    strOutdentText = "Reducir sangría";
                    strForegroundColor = "Color de texto";
                    strBackgroundColor = "Color de fondo";
                    strGuidelinesOnOff = "Líneas guías si/no";
                    strToggleBrP = "Intercambiar <p>/<br>";
                    strSubscriptText = "Subindice";
                    strSuperscriptText = "Superíndice";
                    strInsertImage = "Insertar Imagen";
                    strInsertTable = "Insertar tabla";
                    strCreateLink = "Crear Link";
                    strHorizontalRow = "Línea horizontal";
                    strStyle = "Estilo";
                    strFont = "Fuente";
                    strSize = "Tamaño";
                    strNormal = "Normal";
                    strNone = "Ninguno";
                    strImageSource = "Archivo Fuente de la Imagen";
                    strAlternativeText = "Texto Alternativo";
                    strHeight = "Alto";
                    strWidth = "Ancho";
                    strAlignment = "Alineación";
                    strHorizontalSpace = "Espacio Horizontal";
                    strVerticalSpace = "Espacio Vertical";
                    strBorder = "Borde";
                    strCancel = "Cancelar";
                    strApply = "Aplicar";
                    strLeft = "Izquierda";
                    strRight = "Derecha";
                    strSelectAFile = "Selecciar una archivo";
                    strRootDirectory = "Directorio Principal";
                    strUploadAFile = "Subir un Archivo";
                    strCreateNewFolder = "Crear una Carpeta";
                    strFileName = "Nombre del archivo";
                    strModified = "Modificar";
                    strAction = "Acción";
                    strDelete = "Borrar";
                    strRename = "Renombrar";
                    strView = "Ver";
                    strUpdate = "Actualizar";
                    strRows = "Filas";
                    strColumns = "Columnas";
                    strTableAttributes = "Propiedades de tabla";
                    strBorderSize = "Tamaño del borde";
                    strBorderColor = "Color del borde";
                    strCellPadding = "Relleno de celdas";
                    strCellSpacing = "Espacio entre celdas";
                    strEditTableProperties = "Editar propiedades de la tabla";
                    strEditCellProperties = "Editar propiedades de la celda";
                    strInsertColumnRight = "Insertar columna a la Izquierda";
                    strInsertColumnLeft = "Insertar columna a la Derecha";
                    strInsertRowAbove = "Insertar fila Arriba";
                    strInsertRowBelow = "Insertar fila Debajo";
                    strDeleteRow = "Eliminar fila";
                    strDeleteColumn = "Eliminar columna";
                    strIncreaseColumnSpan = "Aumentar ancho de columna";
                    strDecreaseColumnSpan = "Disminuir ancho de columna";
                    strHorizontalAlignment = "Alineación horizontal";
                    break;
                // French. Only the small contemporary and classic styles widen the table menu, to
                // 220, and keep 8pt text. The default and big styles keep their base widths.
                case LANGUAGE_FRENCH:
                    strCut = "Couper";
                    strCopy = "Copier";
                    strPaste = "Coller";
                    strPasteFromWord = "Coller depuis Word";
                    strUndo = "Annuler";
                    strRedo = "Rétablir";
                    strLeftJustify = "Aligné à gauche";
                    strCenter = "Centré";
                    strRightJustify = "Aligné à droite";
                    strBoldText = "Gras";
                    strItalicText = "Italique";
                    strUnderlineText = "Souligné";
                    strInsertNumberedList = "Numérotation";
                    strInsertUnorderedList = "Puces";
                    strIndentText = "Augmenter le retrait";
                    strOutdentText = "Diminuer le retrait";
                    strForegroundColor = "Couleur de police";
                    strBackgroundColor = "Couleur de remplissage";
                    strGuidelinesOnOff = "Afficher/Masquer le quadrillage";
                    strToggleBrP = "Alterner <P>/<br>";
                    strSubscriptText = "Indice";
                    strSuperscriptText = "Exposant";
                    strInsertImage = "Insérer une image";
                    strInsertTable = "Insérer un tableau";
                    strCreateLink = "Insérer un lien hypertexte";
                    strHorizontalRow = "Insérer une barre horizontale";
                    strStyle = "Style";
                    strFont = "Police";
                    strSize = "Taille de la police";
                    strNormal = "Normal";
                    strNone = "Aucun";
                    strImageSource = "Image source";
                    strAlternativeText = "Autre texte";
                    strHeight = "Hauteur";
                    strWidth = "Largeur";
                    strAlignment = "Alignement";
                    strHorizontalSpace = "Espace insécable";
                    strVerticalSpace = "Saut de ligne";
                    strBorder = "Bordure";
                    strCancel = "Annuler";
                    strApply = "Appliquer";
                    strLeft = "Gauche";
                    strRight = "Droite";
                    strSelectAFile = "Sélectionner un fichier";
                    strRootDirectory = "Répertoire racine";
                    strUploadAFile = "Charger un fichier";
                    strCreateNewFolder = "Créer un nouveau dossier";
                    strFileName = "Nom du fichier";
                    strModified = "Modifié";
                    strAction = "Action";
                    strDelete = "Effacer";
                    strRename = "Renommer";
                    strView = "Voir";
                    strUpdate = "Mettre à jour";
                    strRows = "Lignes";
                    strColumns = "Colonnes";
                    strTableAttributes = "Attributs du tableau";
                    strBorderSize = "Taille de la bordure";
                    strBorderColor = "Couleur de la bordure";
                    strCellPadding = "Remplissage";
                    strCellSpacing = "Espace de cellule";
                    strEditTableProperties = "Modifier les propriétés du tableau";
                    strEditCellProperties = "Editar propiedades de la celda";
                    strInsertColumnRight = "Insérer colonnes à droite";
                    strInsertColumnLeft = "Insérer colonnes à gauche";
                    strInsertRowAbove = "Insérer lignes au-dessus";
                    strInsertRowBelow = "Insérer lignes en-dessous";
                    strDeleteRow = "Supprimer lignes";
                    strDeleteColumn = "Supprimer colonnes";
                    strIncreaseColumnSpan = "Augmenter la largeur de la colonne";
                    strDecreaseColumnSpan = "Diminuer la largeur de la colonne";
                    strHorizontalAlignment = "Alignement horizontal";
                    break;
                // Italian. The small contemporary, classic and default styles set the table menu
                // to 200 wide at 8pt; the big style keeps 210.
                case LANGUAGE_ITALIAN:
                    strCut = "Taglia";
                    strCopy = "Copia";
                    strPaste = "Incolla";
                    strPasteFromWord = "incolla da Word";
                    strUndo = "Annulla";
                    strRedo = "Ripristina";
                    strLeftJustify = "Allinea a sinistra";
                    strCenter = "Centra";
                    strRightJustify = "Allinea a destra";
                    strBoldText = "Grassetto";
                    strItalicText = "Corsivo";
                    strUnderlineText = "Sottolineato";
                    strInsertNumberedList = "Inserisci Elenco Numerato";
                    strInsertUnorderedList = "Inserisci Elenco Puntato";
                    strIndentText = "Aumenta Rientro";
                    strOutdentText = "Riduci Rientro";
                    strForegroundColor = "Colore Carattere";
                    strBackgroundColor = "Evidenzia";
                    strGuidelinesOnOff = "Mostra/Nascondi Griglia";
                    strToggleBrP = "Attiva <p>/<br>";
                    strSubscriptText = "Pedice";
                    strSuperscriptText = "Apice";
                    strInsertImage = "Inserisci Immagine";
                    strInsertTable = "Inserisci Testo";
                    strCreateLink = "Crea Link";
                    strHorizontalRow = "Linea Orizzontale";
                    strStyle = "Stile";
                    strFont = "Tipo di Carattere";
                    strSize = "Dimensione Carattere";
                    strNormal = "Normale";
                    strNone = "Nessuno";
                    strImageSource = "Origine Immagine";
                    strAlternativeText = "Testo Alternativo";
                    strHeight = "Altezza";
                    strWidth = "Larghezza";
                    strAlignment = "Allineamento";
                    strHorizontalSpace = "Spaziatura Orizzontale";
                    strVerticalSpace = "Spaziatura Verticale";
                    strBorder = "Bordo";
                    strCancel = "Annulla";
                    strApply = "Applica";
                    strLeft = "Sinistra";
                    strRight = "Destra";
                    strSelectAFile = "Seleziona un file";
                    strRootDirectory = "Cartella Principale";
                    strUploadAFile = "Carica un file";
                    strCreateNewFolder = "Crea nuova cartella";
                    strFileName = "Nome File";
                    strModified = "Modificato";
                    strAction = "Azione";
                    strDelete = "Elimina";
                    strRename = "Rinomina";
                    strView = "Vedi";
                    strUpdate = "Aggiorna";
                    strRows = "Righe";
                    strColumns = "Colonne";
                    strTableAttributes = "Attributi della Tabella";
                    strBorderSize = "Spessore Bordo";
                    strBorderColor = "Colore Bordo";
                    strCellPadding = "Spaziatura interna Celle";
                    strCellSpacing = "Spaziatura tra Celle";
                    strEditTableProperties = "Modifica proprietà tabella";
                    strEditCellProperties = "Modifica proprietà cella";
                    strInsertColumnRight = "Inserisci colonna a destra";
                    strInsertColumnLeft = "Inserisci colonna a sinistra";
                    strInsertRowAbove = "Inserisci riga sopra";
                    strInsertRowBelow = "Inserisci riga sotto";
                    strDeleteRow = "Elimina riga";
                    strDeleteColumn = "Elimina colonna";
                    strIncreaseColumnSpan = "Incrementa spaziatura colonna";
                    strDecreaseColumnSpan = "Riduci spaziatura colonna";
                    strHorizontalAlignment = "Allineamento orizzontale";
                    break;
                // Russian, the language every design branch widens for: 220 (small), 250 (big),
                // 230 (classic) and 220 (default). All but the big style also drop the menu text
                // to 7pt.
                case LANGUAGE_RUSSIAN:
                    strCut = "Вырезать";
                    strCopy = "Копировать";
                    strPaste = "Вставить";
                    strPasteFromWord = "Вставить из Word";
                    strUndo = "Отменить";
                    strRedo = "Повторить";
                    strLeftJustify = "По левому краю";
                    strCenter = "По центру";
                    strRightJustify = "По правому краю";
                    strBoldText = "Полужирный текст";
                    strItalicText = "Курсив";
                    strUnderlineText = "Подчеркнутый текст";
                    strInsertNumberedList = "Вставить нумерованный список";
                    strInsertUnorderedList = "Вставить маркированный список";
                    strIndentText = "Текст с отступом";
                    strOutdentText = "Текст без отступа";
                    strForegroundColor = "Цвет шрифта";
                    strBackgroundColor = "Выделение цветом";
                    strGuidelinesOnOff = "Разметку вкл./выкл.";
                    strToggleBrP = "Переключить <p>/<br>";
                    strSubscriptText = "Подстрочный текст";
                    strSuperscriptText = "Надстрочный текст";
                    strInsertImage = "Вставить рисунок";
                    strInsertTable = "Вставить таблицу";
                    strCreateLink = "Вставить гиперссылку";
                    strHorizontalRow = "Горизотнальная линия";
                    strStyle = "Стиль";
                    strFont = "Шрифт";
                    strSize = "Размер";
                    strNormal = "Нормальный";
                    strNone = "По умолчанию ";
                    strImageSource = "Источник рисунка";
                    strAlternativeText = "Альтернативный текст";
                    strHeight = "Высота";
                    strWidth = "Ширина";
                    strAlignment = "Выравнивание";
                    strHorizontalSpace = "Горизонтальный интервал";
                    strVerticalSpace = "Междустрочный интервал";
                    strBorder = "Границы";
                    strCancel = "Отменить";
                    strApply = "Применить";
                    strLeft = "Выровнять по левому краю";
                    strRight = "Выровнять по правому краю";
                    strSelectAFile = "Выбрать файл";
                    strRootDirectory = "Корневой каталог";
                    strUploadAFile = "Обновить файл";
                    strCreateNewFolder = "Создать новую папку";
                    strFileName = "Имя файла";
                    strModified = "Изменен";
                    strAction = "Действие";
                    strDelete = "Удалить";
                    strRename = "Переименовать";
                    strView = "Обзор";
                    strUpdate = "Изменить";
                    strRows = "Строки";
                    strColumns = "Столбцы";
                    strTableAttributes = "Атрибуты таблицы";
                    strBorderSize = "Толщина границы";
                    strBorderColor = "Цвет границы";
                    strCellPadding = "Вертикальный интервал между ячейками";
                    strCellSpacing = "Горизонтальный интервал между ячейками";
                    strEditTableProperties = "Изменить свойства таблицы";
                    strEditCellProperties = "Изменить свойства ячейки";
                    strInsertColumnRight = "Добавить столбец справа";
                    strInsertColumnLeft = "Добавить столбец слева";
                    strInsertRowAbove = "Добавить строку сверху";
                    strInsertRowBelow = "Добавить строку снизу";
                    strDeleteRow = "Удалить строку";
                    strDeleteColumn = "Удалить столбец";
                    strIncreaseColumnSpan = "Увеличить промежуток между столбцами";
                    strDecreaseColumnSpan = "Уменьшить промежуток между столбцами";
                    strHorizontalAlignment = "Выровнять по ширине";
                    break;
                // German. The menu is widened to 200 with 7pt text in the small, classic and
                // default styles, and to 240 in the big style.
                case LANGUAGE_GERMAN:
                    strCut = "Ausschneiden";
                    strCopy = "Kopieren";
                    strPaste = "Einfügen";
                    strPasteFromWord = "einfügen aus Word";
                    strUndo = "Rückgängig";
                    strRedo = "Wiederherstellen";
                    strLeftJustify = "Linksbündig";
                    strCenter = "Zentriert";
                    strRightJustify = "Rechtsbündig";
                    strBoldText = "Fett";
                    strItalicText = "Kursiv";
                    strUnderlineText = "Unterstrichen";
                    strInsertNumberedList = "Nummerierte Liste einfügen";
                    strInsertUnorderedList = "Unnummerierte Liste einfügen";
                    strIndentText = "Einzug vergrössern";
                    strOutdentText = "Einzug verkleinern";
                    strForegroundColor = "Vordergrundfarbe";
                    strBackgroundColor = "Hintergrundfarbe";
                    strGuidelinesOnOff = "Hilfslinien ein/aus";
                    strToggleBrP = "<p>/<br> umschalten";
                    strSubscriptText = "Tiefgestellt";
                    strSuperscriptText = "Hochgestellt";
                    strInsertImage = "Bild einfügen";
                    strInsertTable = "Tabelle einfügen";
                    strCreateLink = "Link erstellen";
                    strHorizontalRow = "Horizontale Linie";
                    strStyle = "Stil";
                    strFont = "Schriftart";
                    strSize = "Grösse";
                    strNormal = "Normal";
                    strNone = "Kein";
                    strImageSource = "Bildquelle";
                    strAlternativeText = "Alternativer Text";
                    strHeight = "Höhe";
                    strWidth = "Breite";
                    strAlignment = "Ausrichtung";
                    strHorizontalSpace = "Horizontaler Abstand";
                    strVerticalSpace = "Vertikaler Abstand";
                    strBorder = "Rahmen";
                    strCancel = "Abbrechen";
                    strApply = "Anwenden";
                    strLeft = "Links";
                    strRight = "Rechts";
                    strSelectAFile = "Datei wählen";
                    strRootDirectory = "Stammverzeichnis";
                    strUploadAFile = "Datei";
                    strCreateNewFolder = "Neuer Ordner anlegen";
                    strFileName = "Dateiname";
                    strModified = "Geändert";
                    strAction = "Aktion ";
                    strDelete = "Löschen";
                    strRename = "Umbenennen";
                    strView = "Ansicht";
                    strUpdate = "Aktualisieren";
                    strRows = "Reihen";
                    strColumns = "Spalten";
                    strTableAttributes = "Tabellen Attribute";
                    strBorderSize = "Rahmenstärke";
                    strBorderColor = "Rahmenfarbe";
                    strCellPadding = "Textabstand ";
                    strCellSpacing = "Zellenabstand";
                    strEditTableProperties = "Tabellen Eigenschaften bearbeiten";
                    strEditCellProperties = "Zellen Eigenschaften bearbeiten";
                    strInsertColumnRight = "Spalten nach rechts einfügen";
                    strInsertColumnLeft = "Spalten nach links einfügen";
                    strInsertRowAbove = "Zeilen oberhalb einfügen";
                    strInsertRowBelow = "Zeilen unterhalb einfügen";
                    strDeleteRow = "Zeile löschen";
                    strDeleteColumn = "Spalte löschen";
                    strIncreaseColumnSpan = "Zellen verbinden ";
                    strDecreaseColumnSpan = "Zellen teilen";
                    strHorizontalAlignment = "Horizontale Ausrichtung";
                    break;
                // Dutch. No width override exists for it in any design branch.
                case LANGUAGE_DUTCH:
                    strCut = "Knippen";
                    strCopy = "Kopieren";
                    strPaste = "Plakken";
                    strPasteFromWord = "Plakken vanuit Word";
                    strUndo = "Ongedaan maken";
                    strRedo = "Opnieuw";
                    strLeftJustify = "Links uitlijnen";
                    strCenter = "Centreren";
                    strRightJustify = "Rechts uitlijnen";
                    strBoldText = "Vet";
                    strItalicText = "Cursief";
                    strUnderlineText = "Onderstrepen";
                    strInsertNumberedList = "Nummering";
                    strInsertUnorderedList = "Opsommingstekens";
                    strIndentText = "Inspringing vergroten";
                    strOutdentText = "Inspringing verkleinen";
                    strForegroundColor = "Kleuren";
                    strBackgroundColor = "Markeren";
                    strGuidelinesOnOff = "Guidelines aan/uit";
                    strToggleBrP = "Schakelaar <P>/<BR>";
                    strSubscriptText = "Subscript";
                    strSuperscriptText = "Superscript";
                    strInsertImage = "Afbeelding invoegen";
                    strInsertTable = "Tabel invoegen";
                    strCreateLink = "Hyperlink";
                    strHorizontalRow = "Horizontale streep";
                    strStyle = "Stijl";
                    strFont = "Lettertype";
                    strSize = "Lettergrootte";
                    strNormal = "Normaal";
                    strNone = "Geen";
                    strImageSource = "Lokatie van de afbeelding";
                    strAlternativeText = "Alternatieve tekst";
                    strHeight = "Hoogte";
                    strWidth = "Breedte";
                    strAlignment = "Positionering";
                    strHorizontalSpace = "Horizontale ruimte";
                    strVerticalSpace = "Vertikale ruimte";
                    strBorder = "Randdikte";
                    strCancel = "Annuleren";
                    strApply = "Toepassen";
                    strLeft = "Links";
                    strRight = "Rechts";
                    strSelectAFile = "Selecteer een bestand";
                    strRootDirectory = "Root Map";
                    strUploadAFile = "Een bestand uploaden";
                    strCreateNewFolder = "Nieuwe Map";
                    strFileName = "Bestandsnaam";
                    strModified = "Gewijzigd";
                    strAction = "Actie";
                    strDelete = "Verwijder";
                    strRename = "Hernoem";
                    strView = "Bekijk";
                    strUpdate = "Update";
                    strRows = "Rijen";
                    strColumns = "Kolommen";
                    strTableAttributes = "Tabel eigenschappen";
                    strBorderSize = "Randdikte";
                    strBorderColor = "Randkleur";
                    strCellPadding = "Cell padding";
                    strCellSpacing = "Cell spacing";
                    strEditTableProperties = "Bewerk tabel";
                    strEditCellProperties = "Bewerk cel";
                    strInsertColumnRight = "Kolom invoegen rechts";
                    strInsertColumnLeft = "Kolom invoegen links";
                    strInsertRowAbove = "Rij invoegen boven";
                    strInsertRowBelow = "Rij invoegen onder";
                    strDeleteRow = "Rij verwijderen";
                    strDeleteColumn = "Kolom verwijderen";
                    strIncreaseColumnSpan = "Colspan vergroten";
                    strDecreaseColumnSpan = "Colspan verkleinen";
                    strHorizontalAlignment = "Horizontale positionering";
                    break;
                // Polish. It gets the same overrides as German: 200 wide with 7pt text, or 240
                // wide in the big style.
                case LANGUAGE_POLISH:
                    strCut = "Wytnij";
                    strCopy = "Kopiuj";
                    strPaste = "Wklej";
                    strPasteFromWord = "";
                    strUndo = "Cofnij";
                    strRedo = "Przywróc Cofnij";
                    strLeftJustify = "Justowanie Do Lewej";
                    strCenter = "Wysrodkuj";
                    strRightJustify = "Justowanie Do Prawej";
                    strBoldText = "Pogrubienie";
                    strItalicText = "Kursywa";
                    strUnderlineText = "Podkreslenie";
                    strInsertNumberedList = "Lista Numerowana";
                    strInsertUnorderedList = "Lista Punktujaca";
                    strIndentText = "Wciecie Tekstu";
                    strOutdentText = "Wyciecie Tekstu";
                    strForegroundColor = "Kolor Fontów";
                    strBackgroundColor = "Kolor Tla";
                    strGuidelinesOnOff = "Obramowania";
                    strToggleBrP = "Przelacz <P> na <BR>";
                    strSubscriptText = "Indeks Dolny";
                    strSuperscriptText = "Indeks Górny";
                    strInsertImage = "Zalacz Obraz";
                    strInsertTable = "Wstaw tabelê";
                    strCreateLink = "Utwórz hiperlacze";
                    strHorizontalRow = "Pozioma linia";
                    strStyle = "Styl";
                    strFont = "Czcionka";
                    strSize = "Rozmiar";
                    strNormal = "Standardowy";
                    strNone = "Zaden";
                    strImageSource = "Zródlo obrazka";
                    strAlternativeText = "Tekst zastêpczy";
                    strHeight = "Wysokosc";
                    strWidth = "Szerokosc";
                    strAlignment = "Wyrównanie";
                    strHorizontalSpace = "Odstêp w poziomie";
                    strVerticalSpace = "Odstêp w pionie";
                    strBorder = "Krawedz";
                    strCancel = "Anuluj";
                    strApply = "Apply";
                    strLeft = "Lewo";
                    strRight = "Prawo";
                    strSelectAFile = "Wybierz plik";
                    strRootDirectory = "Katalog glówny";
                    strUploadAFile = "Wstaw plik";
                    strCreateNewFolder = "Utwórz nowy katalog";
                    strFileName = "Nazwa pliku";
                    strModified = "Zmieniony";
                    strAction = "Czynnosc";
                    strDelete = "Usun";
                    strRename = "Zmien nazwe";
                    strView = "Podglad";
                    strUpdate = "Zmien";
                    strRows = "Wiersze";
                    strColumns = "Kolumny";
                    strTableAttributes = "Wlasciowosci tabeli";
                    strBorderSize = "Rozmiar krawedzi";
                    strBorderColor = "Kolor krawedzi";
                    strCellPadding = "Margines komórki";
                    strCellSpacing = "Odstep pomiedzy komórkami";
                    strEditTableProperties = "Wlasciwosci edytowanej tabeli";
                    strEditCellProperties = "Wlasciwosci edytowanej komórki";
                    strInsertColumnRight = "Wstaw kolumne do prawej";
                    strInsertColumnLeft = "Wstaw kolumne z lewej";
                    strInsertRowAbove = "Wstaw wiersz ponad";
                    strInsertRowBelow = "Wstaw wiersz ponizej";
                    strDeleteRow = "Usun wiersz";
                    strDeleteColumn = "Usun kolumne";
                    strIncreaseColumnSpan = "Zwieksz odstep pomiedzy kolumnami";
                    strDecreaseColumnSpan = "Zmniejsz odstep pomiedzy kolumnami";
                    strHorizontalAlignment = "Poziome wyrównanie";
                    break;
                // Swedish. No table-menu override exists for it in any design branch.
                case LANGUAGE_SWEDISH:
                    strCut = "Klipp ut";
                    strCopy = "Kopiera";
                    strPaste = "Klistra in";
                    strPasteFromWord = "Klistra in från Word";
                    strUndo = "Ångra";
                    strRedo = "Gör om";
                    strLeftJustify = "Vänsterjustera";
                    strCenter = "Centrera";
                    strRightJustify = "Högerjustera";
                    strBoldText = "Fet";
                    strItalicText = "Kursiv";
                    strUnderlineText = "Understruken";
                    strInsertNumberedList = "Infoga numrerad lista";
                    strInsertUnorderedList = "Infoga punktlista";
                    strIndentText = "Öka indrag";
                    strOutdentText = "Minska indrag";
                    strForegroundColor = "Teckenfärg";
                    strBackgroundColor = "Färgöverstrykning";
                    strGuidelinesOnOff = "Hjälplinjer av/på";
                    strToggleBrP = "Skifta <p>/<br>";
                    strSubscriptText = "Nedsänkt text";
                    strSuperscriptText = "Upphöjd text";
                    strInsertImage = "Infoga bild";
                    strInsertTable = "Infoga tabell";
                    strCreateLink = "Infoga hyperlänk";
                    strHorizontalRow = "Vågrät linje";
                    strStyle = "Formatmall";
                    strFont = "Teckensnitt";
                    strSize = "Storlek";
                    strNormal = "Normal";
                    strNone = "Ingen";
                    strImageSource = "Bildkälla";
                    strAlternativeText = "Alternativ text";
                    strHeight = "Höjd";
                    strWidth = "Bredd";
                    strAlignment = "Justera";
                    strHorizontalSpace = "Vågrätt avstånd";
                    strVerticalSpace = "Lodrätt avstånd";
                    strBorder = "Kantlinje";
                    strCancel = "Avbryt";
                    strApply = "Bekräfta";
                    strLeft = "Vänster";
                    strRight = "Höger";
                    strSelectAFile = "Välj en fil";
                    strRootDirectory = "Rotfolder";
                    strUploadAFile = "Ladda upp fil";
                    strCreateNewFolder = "Skapa ny folder";
                    strFileName = "Filnamn";
                    strModified = "Ändrad";
                    strAction = "Åtgärd";
                    strDelete = "Ta bort";
                    strRename = "Byt namn";
                    strView = "Visa";
                    strUpdate = "Uppdatera";
                    strRows = "Rader";
                    strColumns = "Kolumner";
                    strTableAttributes = "Tabellegenskaper";
                    strBorderSize = "Kantstorlek";
                    strBorderColor = "Kantfärg";
                    strCellPadding = "Cellutfyllnad";
                    strCellSpacing = "Cellavstånd";
                    strEditTableProperties = "Ändra tabellegenskaper";
                    strEditCellProperties = "Ändra cellegenskaper";
                    strInsertColumnRight = "Infoga kolumn åt höger";
                    strInsertColumnLeft = "Infoga kolumn åt vänster";
                    strInsertRowAbove = "Infoga rad ovanför";
                    strInsertRowBelow = "Infoga rad under";
                    strDeleteRow = "Ta bort rad";
                    strDeleteColumn = "Ta bort kolumn";
                    strIncreaseColumnSpan = "Sammanfoga celler";
                    strDecreaseColumnSpan = "Dela celler";
                    strHorizontalAlignment = "Vågrät justering";
                    break;
                // Norwegian. No table-menu override exists for it in any design branch.
                case LANGUAGE_NORWEGIAN:
                    strCut = "Klipp ut";
                    strCopy = "Kopier";
                    strPaste = "Lim inn";
                    strPasteFromWord = "Lim inn fra Word";
                    strUndo = "Angre";
                    strRedo = "Gjør om";
                    strLeftJustify = "Venstrejuster";
                    strCenter = "Midtstill";
                    strRightJustify = "Høyrejuster";
                    strBoldText = "Fet";
                    strItalicText = "Kursiv";
                    strUnderlineText = "Understreking";
                    strInsertNumberedList = "Nummerering";
                    strInsertUnorderedList = "Punkt";
                    strIndentText = "Reduser innrykk";
                    strOutdentText = "Øk innrykk";
                    strForegroundColor = "Skriftfarge";
                    strBackgroundColor = "Bakgrunnsfarge";
                    strGuidelinesOnOff = "Retningslinjer på/av";
                    strToggleBrP = "Bytt mellom <p>/<br>";
                    strSubscriptText = "Senket skrift";
                    strSuperscriptText = "Hevet skrift";
                    strInsertImage = "Sett inn bilde";
                    strInsertTable = "Sett inn tabell";
                    strCreateLink = "Lag hyperkobling";
                    strHorizontalRow = "Horisontal strek";
                    strStyle = "Stil";
                    strFont = "Skrift";
                    strSize = "Skriftstørrelse";
                    strNormal = "Normal";
                    strNone = "Ingen";
                    strImageSource = "Bilde kilde";
                    strAlternativeText = "Alternativ tekst";
                    strHeight = "Høyde";
                    strWidth = "Bredde";
                    strAlignment = "Vannrett justering";
                    strHorizontalSpace = "Horisontalt mellomrom";
                    strVerticalSpace = "Vertikalt mellomrom";
                    strBorder = "Kantlinje";
                    strCancel = "Avbryt";
                    strApply = "Bruk";
                    strLeft = "Venstre";
                    strRight = "Høyre";
                    strSelectAFile = "Velg fil";
                    strRootDirectory = "Rot katalog";
                    strUploadAFile = "Last opp fil";
                    strCreateNewFolder = "Ny mappe";
                    strFileName = "Filnavn";
                    strModified = "Endret";
                    strAction = "Handling";
                    strDelete = "Slett";
                    strRename = "Gi nytt navn";
                    strView = "Vis";
                    strUpdate = "Oppdater";
                    strRows = "Rader";
                    strColumns = "Kolonner";
                    strTableAttributes = "Tabellatributter";
                    strBorderSize = "Linjetykkelse";
                    strBorderColor = "Linjefarge";
                    strCellPadding = "Cellemarger";
                    strCellSpacing = "Celleavstand";
                    strEditTableProperties = "Egenskaper for tabell";
                    strEditCellProperties = "Egenskaper for celle";
                    strInsertColumnRight = "Sett inn kolonne til høyre";
                    strInsertColumnLeft = "Sett inn kolonne til venstre";
                    strInsertRowAbove = "Sett inn rad over";
                    strInsertRowBelow = "Sett inn rad under";
                    strDeleteRow = "Slett rad";
                    strDeleteColumn = "Slett kolonne";
                    strIncreaseColumnSpan = "Slå sammen celler";
                    strDecreaseColumnSpan = "Del celler";
                    strHorizontalAlignment = "Horisontal justering";
                    break;
                // Danish. No table-menu override exists for it in any design branch.
                case LANGUAGE_DANISH:
                    strCut = "Klip";
                    strCopy = "Kopier";
                    strPaste = "Sæt ind";
                    strPasteFromWord = "Indsæt fra Word";
                    strUndo = "Fortryd";
                    strRedo = "Gentag";
                    strLeftJustify = "Venstrejusteret";
                    strCenter = "Centreret";
                    strRightJustify = "Højrejusteret";
                    strBoldText = "Fed";
                    strItalicText = "Kursiv";
                    strUnderlineText = "Understregning";
                    strInsertNumberedList = "Indsæt nummereret liste";
                    strInsertUnorderedList = "Indsæt unummereret liste";
                    strIndentText = "Forøg indrykning";
                    strOutdentText = "Formindsk indrykning";
                    strForegroundColor = "Skriftfarve";
                    strBackgroundColor = "Baggrundsfarve";
                    strGuidelinesOnOff = "Retningslinier til/fra";
                    strToggleBrP = "Skift mellem <p>/<br>";
                    strSubscriptText = "Sænket skrift";
                    strSuperscriptText = "Hævet skrift";
                    strInsertImage = "Indsæt billede";
                    strInsertTable = "Indsæt tabel";
                    strCreateLink = "Opret hyperlink";
                    strHorizontalRow = "Vandret række";
                    strStyle = "Typografi";
                    strFont = "Font";
                    strSize = "Størrelse";
                    strNormal = "Normal";
                    strNone = "Ingen";
                    strImageSource = "Billedkilde";
                    strAlternativeText = "Alternativ tekst";
                    strHeight = "Højde";
                    strWidth = "Bredde";
                    strAlignment = "Justering";
                    strHorizontalSpace = "Vandret afstand";
                    strVerticalSpace = "Lodret afstand";
                    strBorder = "Ramme";
                    strCancel = "Fortryd";
                    strApply = "Anvend";
                    strLeft = "Venstre";
                    strRight = "Højre";
                    strSelectAFile = "Vælg fil";
                    strRootDirectory = "Rodfolder";
                    strUploadAFile = "Upload fil";
                    strCreateNewFolder = "Opret folder";
                    strFileName = "Filnavn";
                    strModified = "Ændret";
                    strAction = "Handling";
                    strDelete = "Slet";
                    strRename = "Omdøb";
                    strView = "Vis";
                    strUpdate = "Opdater";
                    strRows = "Rækker";
                    strColumns = "Kolonner";
                    strTableAttributes = "Tabel atributter";
                    strBorderSize = "Rammestørrelse";
                    strBorderColor = "Rammefarve";
                    strCellPadding = "Celleforing ";
                    strCellSpacing = "Celleafstand";
                    strEditTableProperties = "Rediger tabelegenskaber";
                    strEditCellProperties = "Rediger celleegenskaber";
                    strInsertColumnRight = "Indsæt kolonne til højre";
                    strInsertColumnLeft = "Indsæt kolonne til venstre";
                    strInsertRowAbove = "Indsæt række ovenfor";
                    strInsertRowBelow = "Indsæt række nedenfor";
                    strDeleteRow = "Slet række";
                    strDeleteColumn = "Slet kolonne";
                    strIncreaseColumnSpan = "Forstør kolonne spænd";
                    strDecreaseColumnSpan = "Formindsk kolonne spænd";
                    strHorizontalAlignment = "Vandret justering";
                    break;
                // Greek. The small contemporary style narrows the widening to 180 at 7pt, and the
                // classic style uses 200 at 7pt. The default and big styles keep their base
                // widths.
                case LANGUAGE_GREEK:
                    strCut = "Αποκοπή";
                    strCopy = "Αντιγραφή";
                    strPaste = "Επικόλληση";
                    strPasteFromWord = "Επικόλληση απο το Word";
                    strUndo = "Αναίρεση";
                    strRedo = "Επανάληψη";
                    strLeftJustify = "Στοίχιση αριστερά";
                    strCenter = "Κέντρο";
                    strRightJustify = "Στοίχιση δεξιά";
                    strBoldText = "Έντονη γραφή";
                    strItalicText = "Πλάγια γραφή";
                    strUnderlineText = "Υπογράμμιση";
                    strInsertNumberedList = "Αρίθμιση";
                    strInsertUnorderedList = "Κουκκίδες";
                    strIndentText = "Μείωση εσοχής";
                    strOutdentText = "Αύξηση εσοχής";
                    strForegroundColor = "Χρώμα πρώτου πλάνου";
                    strBackgroundColor = "Χρώμα Φόντου";
                    strGuidelinesOnOff = "Οδηγίες ανοιχτές/κλειστές";
                    strToggleBrP = "Κενή γραμμή";
                    strSubscriptText = "Εκθέτης";
                    strSuperscriptText = "Δείκτης";
                    strInsertImage = "Εισαγωγή Εικόνας";
                    strInsertTable = "Εισαγωγή Πίνακα";
                    strCreateLink = "Εισαγωγή υπέρ-σύνδεσης";
                    strHorizontalRow = "Οριζόντια γραμμή";
                    strStyle = "Στύλ";
                    strFont = "Γραμματοσειρά";
                    strSize = "Μέγεθος";
                    strNormal = "Βασικό";
                    strNone = "Κανένα";
                    strImageSource = "Προέλευση εικόνας";
                    strAlternativeText = "Εναλλακτικό κείμενο";
                    strHeight = "Ύψος";
                    strWidth = "Μήκος";
                    strAlignment = "Στοίχιση";
                    strHorizontalSpace = "Οριζόντιο διάστημα";
                    strVerticalSpace = "Κάθετο διάστημα";
                    strBorder = "Περίγραμμα";
                    strCancel = "Ακύρωση";
                    strApply = "Εφαρμογή";
                    strLeft = "Αριστερά";
                    strRight = "Δεξιά";
                    strSelectAFile = "Επιλέξτε ενα αρχείο";
                    strRootDirectory = "Κεντρικός Κατάλογος";
                    strUploadAFile = "Ανεβάστε ενα αρχείο";
                    strCreateNewFolder = "Δημιουργία Φακέλου";
                    strFileName = "Όνομα αρχείου";
                    strModified = "Τροποποιήθηκε";
                    strAction = "Ενέργεια";
                    strDelete = "Διαγραφή";
                    strRename = "Μετονομασία";
                    strView = "Προβολή";
                    strUpdate = "Ενημέρωση";
                    strRows = "Γραμμές";
                    strColumns = "Στήλες";
                    strTableAttributes = "Ιδιότητες Πίνακα";
                    strBorderSize = "Μέγεθος Περιγράμματος";
                    strBorderColor = "Χρώμα Περιγράμματος";
                    strCellPadding = "Μέγεθος Κελιών";
                    strCellSpacing = "Διάστημα κελιών";
                    strEditTableProperties = "Διόρθωση ιδιοτήτων πίνακα";
                    strEditCellProperties = "Διόρθωση ιδιοτήτων κελιού";
                    strInsertColumnRight = "Εισαγωγή στήλης στα δεξιά";
                    strInsertColumnLeft = "Εισαγωγή στήλης στα αριστερά";
                    strInsertRowAbove = "Εισαγωγή γραμμής από πάνω";
                    strInsertRowBelow = "Εισαγωγή γραμμής από κάτω";
                    strDeleteRow = "Διαγραφή Γραμμής";
                    strDeleteColumn = "Διαγραφή Στήλης";
                    strIncreaseColumnSpan = "Αύξηση έκτασης στηλών";
                    strDecreaseColumnSpan = "Μείωση έκτασης στηλών";
                    strHorizontalAlignment = "Οριζόντια στοίχιση";
                    break;
                // Portuguese. The small contemporary and classic styles set 200 wide at 8pt; the
                // default and big styles keep their base widths.
                case LANGUAGE_PORTUGUESE:
                    strCut = "Recortar";
                    strCopy = "Copiar";
                    strPaste = "Colar";
                    strPasteFromWord = "Colar do MS-Word";
                    strUndo = "Desfazer";
                    strRedo = "Refazer";
                    strLeftJustify = "Alinhar a esquerda";
                    strCenter = "Centralizar";
                    strRightJustify = "Alinhar a direita";
                    strBoldText = "Texto negrito";
                    strItalicText = "Texto itálico";
                    strUnderlineText = "Sublinhar Texto";
                    strInsertNumberedList = "Inserir lista numerada";
                    strInsertUnorderedList = "Inserir lista com marcadores";
                    strIndentText = "Aumentar recuo do texto";
                    strOutdentText = "Diminuir recuo do texto";
                    strForegroundColor = "Cor da fonte";
                    strBackgroundColor = "Cor de fundo";
                    strGuidelinesOnOff = "Exibir bordas (on/off)";
                    strToggleBrP = "Alternar <p>/<br>";
                    strSubscriptText = "Texto subscrito";
                    strSuperscriptText = "Texto sobrescrito";
                    strInsertImage = "Inserir imagem";
                    strInsertTable = "Inserir tabela";
                    strCreateLink = "Criar link";
                    strHorizontalRow = "Linha horizontal";
                    strStyle = "Estilo";
                    strFont = "Fonte";
                    strSize = "Tamanho";
                    strNormal = "Normal";
                    strNone = "Nenhum";
                    strImageSource = "Origem da imagem";
                    strAlternativeText = "Texto alternativo";
                    strHeight = "Altura";
                    strWidth = "Largura";
                    strAlignment = "Alinhamento";
                    strHorizontalSpace = "Espaço horizontal";
                    strVerticalSpace = "Espaço vertical";
                    strBorder = "Borda";
                    strCancel = "Cancelar";
                    strApply = "Aplicar";
                    strLeft = "Esquerda";
                    strRight = "Direita";
                    strSelectAFile = "Selecionar arquivo";
                    strRootDirectory = "Diretório raiz";
                    strUploadAFile = "Carregar Arquivo";
                    strCreateNewFolder = "Criar nova pasta";
                    strFileName = "Nome do arquivo";
                    strModified = "Modificado";
                    strAction = "Ação";
                    strDelete = "Apagar";
                    strRename = "Renomear";
                    strView = "Visualizar";
                    strUpdate = "Atualizar";
                    strRows = "Linhas";
                    strColumns = "Colunas";
                    strTableAttributes = "Propriedades da tabela";
                    strBorderSize = "Espessura da borda";
                    strBorderColor = "Cor da borda";
                    strCellPadding = "Preenchimento da célula ";
                    strCellSpacing = "Espaçamento da célula";
                    strEditTableProperties = "Editar propriedades da tabela";
                    strEditCellProperties = "Editar propriedades da célula";
                    strInsertColumnRight = "Inserir coluna a direita";
                    strInsertColumnLeft = "Inserir coluna a esquerda";
                    strInsertRowAbove = "Inserir linha acima";
                    strInsertRowBelow = "Inserir linha abaixo";
                    strDeleteRow = "Apagar linha";
                    strDeleteColumn = "Apagar coluna";
                    strIncreaseColumnSpan = "Aumentar largura da coluna";
                    strDecreaseColumnSpan = "Diminuir largura da coluna";
                    strHorizontalAlignment = "Alinhamento horizontal";
                    break;
                // Turkish, one of three cases that also set strPrint. No table-menu override
                // exists for it.
                case LANGUAGE_TURKISH:
                    // strPrint is assigned only in this case and the Icelandic and Persian ones.
                    // Other languages leave it at whatever value it already held.
                    strPrint = "Yazdýr";
                    strCut = "Kes";
                    strCopy = "Kopyala";
                    strPaste = "Yapıştır";
                    strPasteFromWord = "WORD'den Yapıştır";
                    strUndo = "Geri Al";
                    strRedo = "Yinele";
                    strLeftJustify = "Sola Hizala";
                    strCenter = "Ortala";
                    strRightJustify = "Sağa Hizala";
                    strBoldText = "Kalın Metin";
                    strItalicText = "İtalik Metin";
                    strUnderlineText = "Altı Çizgili Metin";
                    strInsertNumberedList = "Numaralı Liste Ekle";
                    strInsertUnorderedList = "Sırasız Liste Ekle";
                    strIndentText = "Girintili Metin";
                    strOutdentText = "Çıkıntılı Metin";
                    strForegroundColor = "Ön Plan Rengi";
                    strBackgroundColor = "Arka Plan Rengi";
                    strGuidelinesOnOff = "Yönergeler Kapalı/Açık";
                    strToggleBrP = "Değiştir <p>/<br>";
                    strSubscriptText = "Altsimge Metni";
                    strSuperscriptText = "Üstsimge Metni";
                    strInsertImage = "Resim Ekle";
                    strInsertTable = "Tablo Ekle";
                    strCreateLink = "Köprü Yarat";
                    strHorizontalRow = "Yatay Satır";
                    strStyle = "Biçem";
                    strFont = "Font";
                    strSize = "Boyut";
                    strNormal = "Normal";
                    strNone = "Hiçbiri";
                    strImageSource = "Billedkilde";
                    strAlternativeText = "Öteki Metin";
                    strHeight = "Yükseklik";
                    strWidth = "Genişlik";
                    strAlignment = "Hizalama";
                    strHorizontalSpace = "Yatay Alan";
                    strVerticalSpace = "Dikey Alan";
                    strBorder = "Kenar";
                    strCancel = "İptal";
                    strApply = "Uygula";
                    strLeft = "Sol";
                    strRight = "Sağ";
                    strSelectAFile = "Dosya Seç";
                    strRootDirectory = "Kök Dizin";
                    strUploadAFile = "Dosya Yükle";
                    strCreateNewFolder = "Yeni Klasör Yarat";
                    strFileName = "Dosya Adı";
                    strModified = "Değiştirilmiş";
                    strAction = "Eylem";
                    strDelete = "Sil";
                    strRename = "Yeniden Adlandır";
                    strView = "Görünüm";
                    strUpdate = "Güncelle";
                    strRows = "Satırlar";
                    strColumns = "Sütunlar";
                    strTableAttributes = "Tablo Özellikleri";
                    strBorderSize = "Kenar Boyutu";
                    strBorderColor = "Kenar Rengi";
                    strCellPadding = "Hücre Boşluğu";
                    strCellSpacing = "Hücre Aralığı";
                    strEditTableProperties = "Tablo Özelliklerini Düzenle";
                    strEditCellProperties = "Hücre Özelliklerini Düzenle";
                    strInsertColumnRight = "Sağa Sütun Ekle";
                    strInsertColumnLeft = "Sola Sütun Ekle";
                    strInsertRowAbove = "Üste Satır Ekle";
                    strInsertRowBelow = "Alta Satır Ekle";
                    strDeleteRow = "Satır Sil";
                    strDeleteColumn = "Sütun Sil";
                    strIncreaseColumnSpan = "Sütun Yayılmasını Arttır";
                    strDecreaseColumnSpan = "Sütun Yayılmasını Azalt";
                    strHorizontalAlignment = "Yatay Hizalama";
                    break;
                // Icelandic. It also sets strPrint, and no table-menu override exists for it.
                case LANGUAGE_ISLANDIC:
                    strPrint = "Prenta";
                    strCut = "Klippa";
                    strCopy = "Afrita";
                    strPaste = "Líma";
                    strPasteFromWord = "Líma frá Word";
                    strUndo = "Afturkalla aðgerð";
                    strRedo = "Endurgera aðgerð";
                    strLeftJustify = "Vinstri jöfnun";
                    strCenter = "Miðja";
                    strRightJustify = "Hægri jöfnun";
                    strBoldText = "Feitletra text";
                    strItalicText = "Skáletrun texta";
                    strUnderlineText = "Undirstrikun texta";
                    strInsertNumberedList = "Númeraður listi";
                    strInsertUnorderedList = "Listi";
                    strIndentText = "Inndráttur";
                    strOutdentText = "Útdrakkur";
                    strForegroundColor = "Forgrunns litur";
                    strBackgroundColor = "Bakgrunns litur";
                    strGuidelinesOnOff = "Sýna viðmiðunarlínur";
                    strToggleBrP = "Breya á milli <p>/<br>";
                    strSubscriptText = "Hnéletraður texti";
                    strSuperscriptText = "Brjóstletraður texti";
                    strInsertImage = "Setja inn mynd";
                    strInsertTable = "Setja inn töflu";
                    strCreateLink = "Búa til hlekk";
                    strHorizontalRow = "Setja inn línu";
                    strStyle = "Sniðmót";
                    strFont = "Leturgerð";
                    strSize = "Stærð";
                    strNormal = "Venjuleg";
                    strNone = "Ekkert";
                    strImageSource = "Myndarslóð";
                    strAlternativeText = "Texti til vara";
                    strHeight = "Hæð";
                    strWidth = "Breidd";
                    strAlignment = "Jöfnun";
                    strHorizontalSpace = "Lárétt bil";
                    strVerticalSpace = "Lóðrétt bil";
                    strBorder = "Rammi";
                    strCancel = "Hætta við";
                    strApply = "Framkvæma";
                    strLeft = "Vinstri";
                    strRight = "Hægri";
                    strSelectAFile = "Veldu skrá";
                    strRootDirectory = "Aðalefnisskrá";
                    strUploadAFile = "Flytja inn skrá";
                    strCreateNewFolder = "Búa til nýja möppu";
                    strFileName = "Skráarnafn";
                    strModified = "Síðast breytt";
                    strAction = "Aðgerð";
                    strDelete = "Eyða";
                    strRename = "Endurskíra";
                    strView = "Skoða";
                    strUpdate = "Framkvæma breytingu";
                    strRows = "Raðir";
                    strColumns = "Dálkar";
                    strTableAttributes = "Viðbótarupplýsingar fyrir töflu";
                    strBorderSize = "Ramma stærð";
                    strBorderColor = "Litur á ramma";
                    strCellPadding = "Hólfafylling";
                    strCellSpacing = "Hólfabil";
                    strEditTableProperties = "Breyta eiginleikum töflu";
                    strEditCellProperties = "Breyta eiginleikum hólfs";
                    strInsertColumnRight = "Setja inn dálk hægra megin";
                    strInsertColumnLeft = "Setja inn dálk vinstra megin";
                    strInsertRowAbove = "Setja inn röð fyrir ofan";
                    strInsertRowBelow = "Setja inn röð fyrir neðan";
                    strDeleteRow = "Eyða röð";
                    strDeleteColumn = "Eyða dálki";
                    strIncreaseColumnSpan = "Stækka dálk";
                    strDecreaseColumnSpan = "Minnka dálk";
                    strHorizontalAlignment = "Lárétt jöfnun";
                    break;
                // Persian. Choosing it does not set right-to-left text; that depends only on the
                // rightToLeft flag checked further down. The small contemporary and classic styles
                // set the table menu to 200 at 8pt.
                case LANGUAGE_PERSIAN:
                    strPrint = "Print";
                    strCut = "بريدن";
                    strCopy = "کپی";
                    strPaste = "چسباندن";
                    strPasteFromWord = "قرار دادن متن از برنامه Microsoft Word";
                    strUndo = "بازگشت عمليات";
                    strRedo = "تکرار عمليات";
                    strLeftJustify = "چپ چين";
                    strCenter = "وسط چين";
                    strRightJustify = "راست چين";
                    strBoldText = "متن برجسته";
                    strItalicText = "متن خوابيده";
                    strUnderlineText = "متن زيرخط دار";
                    strInsertNumberedList = "قرار دادن ليست عددی";
                    strInsertUnorderedList = "قرار دادن ليست عادی";
                    strIndentText = "متن دندانه دار به سمت داخل";
                    strOutdentText = "متن دندانه دار به سمت خارج";
                    strForegroundColor = "رنگ متن";
                    strBackgroundColor = "رنگ پس زمينه";
                    strGuidelinesOnOff = "خطوط راهنما روشن/خاموش";
                    strToggleBrP = "تعويض <p>/<br>";
                    strSubscriptText = "متن زيزنويس";
                    strSuperscriptText = "متن بالانويس";
                    strInsertImage = "قرار دادن تصوير";
                    strInsertTable = "قرار دادن جدول";
                    strCreateLink = "قرار دادن لينک";
                    strHorizontalRow = "خط افقی ";
                    strStyle = "شيوه(style)";
                    strFont = "فونت";
                    strSize = "اندازه فونت";
                    strNormal = "معمولی";
                    strNone = "هيچکدام";
                    strImageSource = "محل اصلی تصوير";
                    strAlternativeText = "متن تناوبی(Alternative)";
                    strHeight = "ارتفاع";
                    strWidth = "عرض";
                    strAlignment = "تراز";
                    strHorizontalSpace = "فاصله افقی";
                    strVerticalSpace = "فاصله عمودی";
                    strBorder = "خط مرزی";
                    strCancel = "لغو کردن";
                    strApply = "اعمال کردن";
                    strLeft = "چپ";
                    strRight = "راست";
                    strSelectAFile = "يک فايل را انتخاب کنيد";
                    strRootDirectory = "دايرکتوری ريشه";
                    strUploadAFile = "ارسال يک فايل";
                    strCreateNewFolder = "ايجاد يک پوشه(folder)جديد";
                    strFileName = "نام فايل";
                    strModified = "تغيير داده شد";
                    strAction = "عمليات";
                    strDelete = "حذف";
                    strRename = "تغيير نام";
                    strView = "نما(view)";
                    strUpdate = "بهنگام درآوردن";
                    strRows = "سطرها";
                    strColumns = "ستون ها";
                    strTableAttributes = "ويژگی های جدول";
                    strBorderSize = "اندازه خطوط مرزی";
                    strBorderColor = "رنگ خطوط مرزی";
                    strCellPadding = "Cell padding";
                    strCellSpacing = "Cell spacing";
                    strEditTableProperties = "ويرايش خصوصيات جدول";
                    strEditCellProperties = "ويرايش خصوصيات سلول";
                    strInsertColumnRight = "قرار دادن يک ستون در سمت راست";
                    strInsertColumnLeft = "قرار دادن يک ستون در سمت چپ";
                    strInsertRowAbove = "قرار دادن يک سطر در بالا";
                    strInsertRowBelow = "قرار دادن يک سطر در پايين";
                    strDeleteRow = "حذف سطر";
                    strDeleteColumn = "حذف ستون";
                    strIncreaseColumnSpan = "اقزايش column span";
                    strDecreaseColumnSpan = "کاهش column span";
                    strHorizontalAlignment = "تراز افقی";
                    break;
            }

            // Selects the layout values read by every builder below: menu and dialog sizes, font
            // sizes, and the inline CSS strings for the menu table and its two columns. Each
            // branch first sets base values, then lets a few independent if-statements override
            // TableMenuWidth and TableMenuTableFontsize for specific languages. No branch touches
            // a label field.
            switch (designstyle)
            {
                // Small contemporary style: flat black borders, 300-wide dialogs at font size 2, a
                // 170-wide menu, 20-high header rows, 18-high separators and 12px colour swatches.
                case DESIGN_STYLE_CONTEMPORARY_SMALL:
                    TableBackcolor = "white";
                    // ColorTranslator.ToHtml yields a hex string for this non-named colour: 222,
                    // 219, 214 becomes "#DEDBD6". That string is then spliced into TableCol1Style
                    // below.
                    TableCol1Color = ColorTranslator.ToHtml(Color.FromArgb(222, 219, 214));
                    // TableStyle is reused in three places: the table-menu table, the
                    // colour-picker table and the style attribute of every dialog button.
                    TableStyle = "BORDER-LEFT: black 1px solid; BORDER-RIGHT: black 1px solid; BORDER-TOP: black 1px solid; BORDER-BOTTOM: black 1px solid;";
                    // Styles the icon column of the table menu and its separator rows. The
                    // background and three borders all use TableCol1Color so the column reads as
                    // one block. Its zero right border, together with the zero left border of
                    // TableCol2Style, lets icon and label cells meet without a line.
                    TableCol1Style = "BACKGROUND-COLOR: " + TableCol1Color + "; BORDER-LEFT: " + TableCol1Color + " 1px solid; BORDER-RIGHT: white 0px solid; BORDER-TOP: " + TableCol1Color + " 1px solid; BORDER-BOTTOM: " + TableCol1Color + " 1px solid;";
                    TableCol2Style = "BORDER-LEFT: white 0px solid; BORDER-RIGHT: white 1px solid; BORDER-TOP: white 1px solid; BORDER-BOTTOM: white 1px solid;";
                    DialogWidth = "300";
                    DialogFontsize = "2";
                    DialogCellpadding = "1";
                    DialogTitleFontColor = "black";
                    // Dialog title bars take the control's own BackColor in this style.
                    // DialogBackColor2 is the dialog body colour; both are converted with
                    // ColorTranslator.ToHtml when the dialogs are written.
                    DialogBackColor = BackColor;
                    DialogBackColor2 = Color.White; 
                    DialogStyle = "BORDER: black 1px solid;";
                    TableMenuHeight = "253";
                    TableMenuWidth = "170";
                    // HeaderRowHeight sets the height of the second toolbar row. It is also
                    // passed, with SeparatorHeight, to every AddSeparator call, for example
                    // AddSeparator(20, 18) in this style.
                    HeaderRowHeight = 20;
                    SeparatorHeight = 18;
                    TabBorderWidth = "1";
                    ColorTableWidth = "208";
                    ColorTableHeight = "291";
                    // Written into each colour swatch's inline style as both height and width, for
                    // example "height=12px".
                    ColorTableCellSize = "12px";
                    // Becomes the point size in the label column's "font:8pt tahoma" declaration.
                    // The icon column is fixed at 8pt regardless.
                    TableMenuTableFontsize = "8";
                    // With Russian in this style the menu ends up 220 wide at 7pt instead of 170
                    // at 8pt. The later if-statements cannot undo that, because only one of them
                    // can match.
                    if (language == LANGUAGE_RUSSIAN)
                    {
                        TableMenuWidth = "220";
                        TableMenuTableFontsize = "7";
                    }
                    if (language == LANGUAGE_SPANISH)
                    {
                        TableMenuWidth = "200";
                    }
                    if (language == LANGUAGE_POLISH)
                    {
                        TableMenuWidth = "200";
                        TableMenuTableFontsize = "7";
                    }
                    if (language == LANGUAGE_GERMAN)
                    {
                        TableMenuWidth = "200";
                        TableMenuTableFontsize = "7";
                    }
                    if (language == LANGUAGE_ITALIAN)
                    {
                        TableMenuWidth = "200";
                        TableMenuTableFontsize = "8";
                    }
                    if (language == LANGUAGE_GREEK)
                    {
                        TableMenuWidth = "180";
                        TableMenuTableFontsize = "7";
                    }
                    if (language == LANGUAGE_FRENCH)
                    {
                        TableMenuWidth = "220";
                        TableMenuTableFontsize = "8";
                    }
                    if (language == LANGUAGE_PORTUGUESE)
                    {
                        TableMenuWidth = "200";
                        TableMenuTableFontsize = "8";
                    }
                    if (language == LANGUAGE_PERSIAN)
                    {
                        TableMenuWidth = "200";
                        TableMenuTableFontsize = "8";
                    }
                    break;


                // Big contemporary style: the same colours as the small one, but 400-wide dialogs
                // at font size 3 with cell padding 2, header rows 26, separators 20, swatches 18px
                // and a 210-wide, 308-high menu. It never changes the menu font size for any
                // language.
                case DESIGN_STYLE_CONTEMPORARY_BIG:
                    TableBackcolor = "white";
                    TableCol1Color = ColorTranslator.ToHtml(Color.FromArgb(222, 219, 214));
                    TableStyle = "BORDER-LEFT: black 1px solid; BORDER-RIGHT: black 1px solid; BORDER-TOP: black 1px solid; BORDER-BOTTOM: black 1px solid;";
                    TableCol1Style = "BACKGROUND-COLOR: " + TableCol1Color + "; BORDER-LEFT: " + TableCol1Color + " 1px solid; BORDER-RIGHT: white 0px solid; BORDER-TOP: " + TableCol1Color + " 1px solid; BORDER-BOTTOM: " + TableCol1Color + " 1px solid;";
                    TableCol2Style = "BORDER-LEFT: white 0px solid; BORDER-RIGHT: white 1px solid; BORDER-TOP: white 1px solid; BORDER-BOTTOM: white 1px solid;";
                    DialogWidth = "400";
                    DialogFontsize = "3";
                    DialogCellpadding = "2";
                    DialogTitleFontColor = "black";
                    DialogBackColor = BackColor;
                    DialogBackColor2 = Color.White;
                    DialogStyle = "BORDER: black 1px solid;";
                    TableMenuHeight = "308";
                    TableMenuWidth = "210";
                    HeaderRowHeight = 26;
                    SeparatorHeight = 20;
                    TabBorderWidth = "1";
                    ColorTableWidth = "277";
                    ColorTableHeight = "375";
                    ColorTableCellSize = "18px";
                    TableMenuTableFontsize = "8";
                    // Only Russian (250), German and Polish (240) are widened here. Every other
                    // language keeps the 210 base.
                    if (language == LANGUAGE_RUSSIAN)
                    {
                        TableMenuWidth = "250";
                    }
                    if (language == LANGUAGE_GERMAN)
                    {
                        TableMenuWidth = "240";
                    }
                    if (language == LANGUAGE_POLISH)
                    {
                        TableMenuWidth = "240";
                    }
                    break;


                // Classic style: a raised three-dimensional look built from CSS system colour
                // keywords (buttonhighlight, buttonshadow, threedface) rather than fixed colours.
                // This branch does not assign TableCol1Color, and its column styles do not use it.
                case DESIGN_STYLE_CLASSIC:
                    TableBackcolor = "rgb(214,211,206)";
                    TableStyle = "BORDER-LEFT: buttonhighlight 1px solid; BORDER-RIGHT: buttonshadow 2px solid; BORDER-TOP: buttonhighlight 1px solid; BORDER-BOTTOM: buttonshadow 1px solid;";
                    TableCol1Style = "BORDER-LEFT: threedface 1px solid; BORDER-RIGHT: threedface 0px solid; BORDER-TOP: threedface 1px solid; BORDER-BOTTOM: threedface 1px solid;";
                    TableCol2Style = "BORDER-LEFT: threedface 0px solid; BORDER-RIGHT: threedface 1px solid; BORDER-TOP: threedface 1px solid; BORDER-BOTTOM: threedface 1px solid;";
                    DialogWidth = "300";
                    DialogFontsize = "3";
                    DialogCellpadding = "2";
                    // Unlike the contemporary styles, the title bar here is a fixed RGB colour
                    // with white title text. It no longer follows the control's BackColor.
                    DialogTitleFontColor = "white";
                    DialogBackColor = Color.FromArgb(16, 44, 115);
                    DialogBackColor2 = Color.FromArgb(214, 211, 206);
                    // Dialogs get a one-pixel inset/outset frame to match the raised look, and the
                    // tab border width is zero.
                    DialogStyle = "BORDER-RIGHT: 1px outset; BORDER-TOP: 1px inset; BORDER-LEFT: 1px inset; BORDER-BOTTOM: 1px outset";
                    TableMenuHeight = "270";
                    TableMenuWidth = "170";
                    HeaderRowHeight = 24;
                    SeparatorHeight = 20;
                    TabBorderWidth = "0";
                    ColorTableWidth = "208";
                    ColorTableHeight = "291";
                    ColorTableCellSize = "12px";
                    TableMenuTableFontsize = "8";
                    // This branch covers the same nine languages as the small contemporary style.
                    // Greek gets 200 here instead of 180, and Russian 230 instead of 220.
                    if (language == LANGUAGE_RUSSIAN)
                    {
                        TableMenuWidth = "230";
                        TableMenuTableFontsize = "7";
                    }
                    if (language == LANGUAGE_SPANISH)
                    {
                        TableMenuWidth = "200";
                    }
                    if (language == LANGUAGE_POLISH)
                    {
                        TableMenuWidth = "200";
                        TableMenuTableFontsize = "7";
                    }
                    if (language == LANGUAGE_GERMAN)
                    {
                        TableMenuWidth = "200";
                        TableMenuTableFontsize = "7";
                    }
                    if (language == LANGUAGE_ITALIAN)
                    {
                        TableMenuWidth = "200";
                        TableMenuTableFontsize = "8";
                    }
                    if (language == LANGUAGE_GREEK)
                    {
                        TableMenuWidth = "200";
                        TableMenuTableFontsize = "7";
                    }
                    if (language == LANGUAGE_FRENCH)
                    {
                        TableMenuWidth = "220";
                        TableMenuTableFontsize = "8";
                    }
                    if (language == LANGUAGE_PORTUGUESE)
                    {
                        TableMenuWidth = "200";
                        TableMenuTableFontsize = "8";
                    }
                    if (language == LANGUAGE_PERSIAN)
                    {
                        TableMenuWidth = "200";
                        TableMenuTableFontsize = "8";
                    }
                    break;


                // Used for any design style value not matched above. It repeats the small
                // contemporary values except for a 262 menu height.
                default:
        	        TableBackcolor = "white";
                    TableCol1Color = ColorTranslator.ToHtml(Color.FromArgb(222, 219, 214));
                    TableStyle = "BORDER-LEFT: black 1px solid; BORDER-RIGHT: black 1px solid; BORDER-TOP: black 1px solid; BORDER-BOTTOM: black 1px solid;";
                    TableCol1Style = "BACKGROUND-COLOR: " + TableCol1Color + "; BORDER-LEFT: " + TableCol1Color + " 1px solid; BORDER-RIGHT: white 0px solid; BORDER-TOP: " + TableCol1Color + " 1px solid; BORDER-BOTTOM: " + TableCol1Color + " 1px solid;";
                    TableCol2Style = "BORDER-LEFT: white 0px solid; BORDER-RIGHT: white 1px solid; BORDER-TOP: white 1px solid; BORDER-BOTTOM: white 1px solid;";
                    DialogWidth = "300";
                    DialogFontsize = "2";
                    DialogCellpadding = "1";
                    DialogTitleFontColor = "black";
                    DialogBackColor = BackColor;
                    DialogBackColor2 = Color.White;
                    DialogStyle = "BORDER: black 1px solid;";
                    TableMenuHeight = "262";
                    TableMenuWidth = "170";
                    HeaderRowHeight = 20;
                    SeparatorHeight = 18;
                    TabBorderWidth = "1";
                    ColorTableWidth = "208";
                    ColorTableHeight = "291";
                    ColorTableCellSize = "12px";
                    TableMenuTableFontsize = "8";
                    // Only five languages are adjusted here: Russian, Spanish, Polish, German and
                    // Italian. French, Greek, Portuguese and Persian therefore keep the 170-wide
                    // 8pt menu in this style.
                    if (language == LANGUAGE_RUSSIAN)
                    {
                        TableMenuWidth = "220";
                        TableMenuTableFontsize = "7";
                    }
                    if (language == LANGUAGE_SPANISH)
                    {
                        TableMenuWidth = "200";
                    }
                    if (language == LANGUAGE_POLISH)
                    {
                        TableMenuWidth = "200";
                        TableMenuTableFontsize = "7";
                    }
                    if (language == LANGUAGE_GERMAN)
                    {
                        TableMenuWidth = "200";
                        TableMenuTableFontsize = "7";
                    }
                    if (language == LANGUAGE_ITALIAN)
                    {
                        TableMenuWidth = "200";
                        TableMenuTableFontsize = "8";
                    }
                    break;
            }





            // mainTable is a reused field, so its rows are cleared before rebuilding. BorderColor
            // equals BackColor, which makes the 4px border a solid frame in the control's colour.
            // The ClientID prefix keeps the table's id distinct per editor instance.
            mainTable.Rows.Clear();
            mainTable.Width = Width;
            mainTable.CellSpacing = 1;
            mainTable.CellPadding = 1;
            mainTable.BorderWidth = 4;
            mainTable.BackColor = BackColor;
            mainTable.BorderColor = BackColor;
            mainTable.ID = ClientID.ToString() + "mainTable";

            // The first outer row has one cell that stacks both toolbar tables, one for each
            // header row.
            TableRow row1 = new TableRow();
            TableCell row1cell1 = new TableCell();

            // Only the first toolbar table gets an explicit id.
            editorTable.ID = ClientID.ToString() + "editorTable";
            editorTable.CellPadding = 0;
            editorTable.CellSpacing = 2;
            editorTable.BorderWidth = 0;
            // Clearing before adding keeps a repeated call from placing the same header row into
            // the table twice.
            editorTable.Rows.Clear();
            // headerRow1 is still empty at this point. The toolbar cells are appended to it
            // further down and still render, because the table holds this same row object.
            editorTable.Rows.Add(headerRow1);
            row1cell1.Controls.Add(editorTable);

            editorTable2.CellPadding = 0;
            editorTable2.CellSpacing = 2;
            editorTable2.BorderWidth = 0;
            // Only the second toolbar row gets an explicit height, taken from the design switch
            // (20, 24 or 26).
            headerRow2.Height = HeaderRowHeight;
            editorTable2.Rows.Clear();
            editorTable2.Rows.Add(headerRow2);
            row1cell1.Controls.Add(editorTable2);

            row1.Cells.Add(row1cell1);
            mainTable.Rows.Add(row1);



            // The second outer row hosts the editable DIV. ColumnSpan 2 is set even though every
            // outer row has a single cell.
            TableRow row2 = new TableRow();
            TableCell row2cell1 = new TableCell();
            row2cell1.ColumnSpan = 2;
            row2cell1.Controls.Add(EditorDIV);
            row2.Cells.Add(row2cell1);
            mainTable.Rows.Add(row2);


            // The third row's cell is filled later with the mode-tab strip built under the Mode -
            // Switch region.
            TableRow row3 = new TableRow();
            TableCell row3cell1 = new TableCell();
            row3.Cells.Add(row3cell1);
            mainTable.Rows.Add(row3);




            // mainTable is added to this control before any child's ClientID is read below. A
            // child's ClientID is derived from its chain of naming containers, so it must already
            // sit in that chain for the ids to carry this control's prefix.
            this.Controls.Add(mainTable);

            // This id must be set before the first EditorDIV.ClientID read, which happens just
            // below. That ClientID, this control's prefix plus EDITOR, prefixes the per-editor
            // client names used throughout: saveCurrentState, goHistory, ParagraphOn, the dialog
            // inputs and the menu DIVs.
            EditorDIV.ID = "EDITOR";
            // contentEditable is written as the string "true" or "false", so a disabled control
            // still shows its content but the browser does not let the user edit it.
            if (Enabled == true)
            {
                EditorDIV.Attributes["contentEditable"] = "true";
            }
            else 
            {
                EditorDIV.Attributes["contentEditable"] = "false";
            }
            // The dir attribute is only added when rightToLeft is true; nothing here sets it for
            // the false case.
            if (rightToLeft == true)
            {
                EditorDIV.Attributes["dir"] = "rtl";
            }
            // Height is a Unit and concatenates as text such as "300px". BackColor goes through
            // ColorTranslator.ToHtml and becomes the scrollbar face colour, for example "#DEDBD6".
            // Width is fixed at 100% of the outer table cell.
            EditorDIV.Attributes["style"] = "padding: 5px; HEIGHT: " + Height + "; WIDTH: 100%; OVERFLOW-Y: auto; OVERFLOW-X: auto;"
                + "BACKGROUND-COLOR: white; BORDER-WIDTH: 2px; BORDER-STYLE: inset; SCROLLBAR-FACE-COLOR: "
                + System.Drawing.ColorTranslator.ToHtml( BackColor ) + ";'";

            // The keypress hook is attached only when this flag is set; otherwise typing raises no
            // content-changed call.
            if (CallContentChangedFunction == true)
            {
                EditorDIV.Attributes.Add("onkeypress", "EWE_ContentChanged();");
            }

            // On every key down this editor becomes the active one. For Enter (key code 13) the
            // default action is cancelled and InsertBR is called if this editor's ParagraphOn is
            // false or the control is in HTML mode. So Enter in normal paragraph mode keeps the
            // browser's own behaviour, and in every other case it inserts a line break.
            EditorDIV.Attributes.Add("onkeydown", ";setActiveEditor('" + EditorDIV.ClientID +
                "'); if ((window.event.keyCode == 13)&&(!" + EditorDIV.ClientID + "ParagraphOn || " +
                ClientID.ToString() + "isHTMLMode)) {event.returnValue = false;InsertBR();};");

            // Hover on and off the editing area switch the custom context menu through
            // enableContext and disableContext.
            EditorDIV.Attributes.Add("onmouseover","enableContext()");
            EditorDIV.Attributes.Add("onmouseout", "disableContext()");

            // On key up, only a space (32) or Enter (13) can save an undo state, and only the
            // first of a run does so. Example: typing a, space, space, b, Enter saves at the first
            // space, skips the second because lastactionspace is already true, resets on b, and
            // saves again at Enter.
            EditorDIV.Attributes.Add("onkeyup", "if ((window.event.keyCode == 32)||(window.event.keyCode == 13))" +
                "{if (!" + ClientID.ToString() + "lastactionspace) {" + EditorDIV.ClientID + "saveCurrentState();" +
                ClientID.ToString() + "lastactionspace=true;}}else{" + ClientID.ToString() + "lastactionspace=false;};");

            // InnerHtml is emitted without HTML encoding, so the stored value is placed in the
            // page as live markup.
            EditorDIV.InnerHtml = GetHTMLValueSession();

            // Declared here but filled only in the Table - Menu region further down.
            string[,] myMenuItems;


            // This is the pattern for most toolbar buttons: make this editor active, run the
            // command through cmdExec, then save the state so undo history records the result of
            // the command. AddCellAttributes wraps the result before it is stored in a field.
            cutButtonCell = AddCellAttributes(CreateCommandButton("setActiveEditor('" + EditorDIV.ClientID + "');cmdExec('Cut');" +
                EditorDIV.ClientID + "saveCurrentState()", strCut, cutButtonImage, "cutButton"));
            // The order of these Cells.Add calls is the left-to-right order of the buttons on the
            // toolbar.
            headerRow1.Cells.Add(cutButtonCell);

            copyButtonCell = AddCellAttributes(CreateCommandButton("setActiveEditor('" + EditorDIV.ClientID + "');cmdExec('Copy');" +
                EditorDIV.ClientID + "saveCurrentState()", strCopy, copyImage, "copyButton"));
            headerRow1.Cells.Add(copyButtonCell);

            pasteButtonCell = AddCellAttributes(CreateCommandButton("setActiveEditor('" + EditorDIV.ClientID + "');cmdExec('Paste');" +
                EditorDIV.ClientID + "saveCurrentState()", strPaste, pasteImage, "pasteButton"));
            headerRow1.Cells.Add(pasteButtonCell);

            wordpasteButtonCell = AddCellAttributes(CreateCommandButton("setActiveEditor('" + EditorDIV.ClientID + "');cmdExec('WordPaste');" +
                EditorDIV.ClientID + "saveCurrentState()", strPasteFromWord, wordpasteImage, "wordpasteButton"));
            headerRow1.Cells.Add(wordpasteButtonCell);

            // The separator's height values come from the design switch. The separator belongs to
            // the cut/copy/paste group and is stored in its own field like the buttons.
            cutcopypasteSeparatorCell = AddSeparator(HeaderRowHeight, SeparatorHeight);
            headerRow1.Cells.Add(cutcopypasteSeparatorCell);
            // Each group's Show property is assigned from its backing field only after the group's
            // cells exist. Whatever that setter does to the cells therefore acts on the cells just
            // created.
            ShowCutCopyPasteButtons = showCutCopyPasteButtons;

            // The paste-from-document button has its own visibility switch, separate from cut,
            // copy and paste, but shares their trailing separator.
            ShowWordPasteButton = showWordPasteButton;



            // Undo and redo call only goHistory with -1 or +1. They do not save state, since they
            // move through the history that saveCurrentState builds.
            undoButtonCell = AddCellAttributes(CreateCommandButton("setActiveEditor('" + EditorDIV.ClientID + "');" +
                EditorDIV.ClientID + "goHistory(-1)", strUndo, undoImage, "undoButton"));
            headerRow1.Cells.Add(undoButtonCell);

            redoButtonCell = AddCellAttributes(CreateCommandButton("setActiveEditor('" + EditorDIV.ClientID + "');" +
                EditorDIV.ClientID + "goHistory(1)", strRedo, redoImage, "redoButton"));
            headerRow1.Cells.Add(redoButtonCell);

            // The separator after redo closes the undo/redo group.
            undoredoSeparatorCell = AddSeparator(HeaderRowHeight, SeparatorHeight);
            headerRow1.Cells.Add(undoredoSeparatorCell);
            ShowUndoRedoButtons = showUndoRedoButtons;

            
            

            // The three justify buttons have no separator of their own. The next separator appears
            // after bold, italic and underline, so the justify and font-decoration groups share
            // it.
            leftalignButtonCell = AddCellAttributes(CreateCommandButton("setActiveEditor('" + EditorDIV.ClientID + "');cmdExec('JustifyLeft');" +
                EditorDIV.ClientID + "saveCurrentState()", strLeftJustify, leftImage, "leftAlignButton"));
            headerRow1.Cells.Add(leftalignButtonCell);

            centeralignButtonCell = AddCellAttributes(CreateCommandButton("setActiveEditor('" + EditorDIV.ClientID + "');cmdExec('JustifyCenter');" +
                EditorDIV.ClientID + "saveCurrentState()", strCenter, centerImage, "centerButton"));
            headerRow1.Cells.Add(centeralignButtonCell);

            rightalignButtonCell = AddCellAttributes(CreateCommandButton("setActiveEditor('" + EditorDIV.ClientID + "');cmdExec('JustifyRight');" +
                EditorDIV.ClientID + "saveCurrentState()", strRightJustify, rightImage, "rightAlignButton"));
            headerRow1.Cells.Add(rightalignButtonCell);

            // Justify visibility is applied here, before the font-decoration cells exist. It can
            // only affect the three alignment cells.
            ShowJustifyButtons = showJustifyButtons;



            boldButtonCell = AddCellAttributes(CreateCommandButton("setActiveEditor('" + EditorDIV.ClientID + "');cmdExec('Bold');" +
                EditorDIV.ClientID + "saveCurrentState()", strBoldText, boldImage, "boldButton"));
            headerRow1.Cells.Add(boldButtonCell);

            italicButtonCell = AddCellAttributes(CreateCommandButton("setActiveEditor('" + EditorDIV.ClientID + "');cmdExec('Italic');" +
                EditorDIV.ClientID + "saveCurrentState()", strItalicText, italicImage, "italicButton"));
            headerRow1.Cells.Add(italicButtonCell);

            underlineButtonCell = AddCellAttributes(CreateCommandButton("setActiveEditor('" + EditorDIV.ClientID + "');cmdExec('Underline');" +
                EditorDIV.ClientID + "saveCurrentState()", strUnderlineText, underlineImage, "underlineButton"));
            headerRow1.Cells.Add(underlineButtonCell);

            // This separator follows the underline button, and its visibility goes with
            // ShowFontDecorationButtons.
            fontdecorationjustifySeparatorCell = AddSeparator(HeaderRowHeight, SeparatorHeight);
            headerRow1.Cells.Add(fontdecorationjustifySeparatorCell);
            ShowFontDecorationButtons = showFontDecorationButtons;



            // List buttons use the browser commands InsertOrderedList and InsertUnorderedList. The
            // group has no separator; the next separator comes after indent/outdent.
            numlistButtonCell = AddCellAttributes(CreateCommandButton("setActiveEditor('" + EditorDIV.ClientID + "');cmdExec('InsertOrderedList');" +
                EditorDIV.ClientID + "saveCurrentState()", strInsertNumberedList, numListImage, "numlistButton"));
            headerRow1.Cells.Add(numlistButtonCell);

            bulletlistButtonCell = AddCellAttributes(CreateCommandButton("setActiveEditor('" + EditorDIV.ClientID + "');cmdExec('InsertUnorderedList');" +
                EditorDIV.ClientID + "saveCurrentState()", strInsertUnorderedList, bulletListImage, "bulletlistButton"));
            headerRow1.Cells.Add(bulletlistButtonCell);

            ShowInsertListButtons = showInsertListButtons;


            indentButtonCell = AddCellAttributes(CreateCommandButton("setActiveEditor('" + EditorDIV.ClientID + "');cmdExec('Indent');" +
                EditorDIV.ClientID + "saveCurrentState()", strIndentText, indentImage, "indentButton"));
            headerRow1.Cells.Add(indentButtonCell);

            deindentButtonCell = AddCellAttributes(CreateCommandButton("setActiveEditor('" + EditorDIV.ClientID + "');cmdExec('Outdent');" +
                EditorDIV.ClientID + "saveCurrentState()", strOutdentText, deindentImage, "deindentButton"));
            headerRow1.Cells.Add(deindentButtonCell);

            // The separator added after outdent is tied to ShowIndentOutdentButtons, not to the
            // list buttons.
            insertlistindentoutdentSeparatorCell = AddSeparator(HeaderRowHeight, SeparatorHeight);
            headerRow1.Cells.Add(insertlistindentoutdentSeparatorCell);
            ShowIndentOutdentButtons = showIndentOutdentButtons;


            // The colour buttons call a function prefixed with this control's ClientID, not the
            // editor DIV's, passing 'Foreground' or 'Background'. Unlike the formatting buttons
            // they do not call saveCurrentState in their handler.
            textColorButtonCell = AddCellAttributes(CreateCommandButton("setActiveEditor('" + EditorDIV.ClientID + "');" +
                ClientID.ToString() + "Color('Foreground');", strForegroundColor, textColorButtonImage, "ForegroundBtn"));
            headerRow1.Cells.Add(textColorButtonCell);

            backColorButtonCell = AddCellAttributes(CreateCommandButton("setActiveEditor('" + EditorDIV.ClientID + "');" + 
                ClientID.ToString() + "Color('Background');", strBackgroundColor, backColorButtonImage, "BackgroundBtn"));
            headerRow1.Cells.Add(backColorButtonCell);

            colorSeparatorCell = AddSeparator(HeaderRowHeight, SeparatorHeight);
            headerRow1.Cells.Add(colorSeparatorCell);
            ShowColorButtons = showColorButtons;


            // The guidelines toggle is the last cell of the first toolbar row; no separator
            // follows it.
            guidelinesButtonCell = AddCellAttributes(CreateCommandButton("setActiveEditor('" + EditorDIV.ClientID + 
                "');toggleGuidelines()", strGuidelinesOnOff, guidelinesButtonImage, "GuidelinesBtn"));
            headerRow1.Cells.Add(guidelinesButtonCell);
            ShowGuidelinesButton = showGuidelinesButton;



            // The second row starts with the style, font and size lists. Each builder receives the
            // editor DIV's ClientID, so its client handlers can target this editor.
            styleButtonCell = StyleCell(EditorDIV.ClientID);
            headerRow2.Cells.Add(styleButtonCell);
            ShowStyleList = showStyleList;

            fontButtonCell = FontCell(EditorDIV.ClientID);
            headerRow2.Cells.Add(fontButtonCell);
            ShowFontList = showFontList;

            fontsizeButtonCell = SizeCell(EditorDIV.ClientID);
            headerRow2.Cells.Add(fontsizeButtonCell);
            ShowFontsizeList = showFontsizeList;



            // Subscript and superscript follow the standard exec-then-save pattern and end with
            // their own separator.
            subscriptButtonCell = AddCellAttributes(CreateCommandButton("setActiveEditor('" + EditorDIV.ClientID + "');cmdExec('Subscript');" +
                EditorDIV.ClientID + "saveCurrentState()", strSubscriptText, subscriptImage, "subscriptButton"));
            headerRow2.Cells.Add(subscriptButtonCell);

            superscriptButtonCell = AddCellAttributes(CreateCommandButton("setActiveEditor('" + EditorDIV.ClientID + "');cmdExec('Superscript');" +
                EditorDIV.ClientID + "saveCurrentState()", strSuperscriptText, superscriptImage, "superscriptButton"));
            headerRow2.Cells.Add(superscriptButtonCell);

            subsuperscriptSeparatorCell = AddSeparator(HeaderRowHeight, SeparatorHeight);
            headerRow2.Cells.Add(subsuperscriptSeparatorCell);
            ShowSubSuperscriptButtons = showSubSuperscriptButtons;


            // Here the state is saved before cmdExec('InsertImage'), the reverse of the formatting
            // buttons, so history holds the content as it was before insertion. The image dialog's
            // Insert button saves again afterwards.
            insertimageButtonCell = AddCellAttributes(CreateCommandButton("setActiveEditor('" + EditorDIV.ClientID + "');" +
                EditorDIV.ClientID + "saveCurrentState();cmdExec('InsertImage')", strInsertImage, imageImage, "imageButton"));
            headerRow2.Cells.Add(insertimageButtonCell);
            ShowInsertImageButton = showInsertImageButton;

            // The table button also saves first, then opens the table menu through the function
            // prefixed with this control's ClientID.
            inserttableButtonCell = AddCellAttributes(CreateCommandButton("setActiveEditor('" + EditorDIV.ClientID 
                + "');" + EditorDIV.ClientID + "saveCurrentState();" 
                + ClientID.ToString() + "ShowTableMenu()", strInsertTable, tableImage, "InsertTableBtn"));
            headerRow2.Cells.Add(inserttableButtonCell);

            // This separator follows the table button and is shown or hidden with
            // ShowInsertTableButton.
            insertimagetableSeparatorCell = AddSeparator(HeaderRowHeight, SeparatorHeight);
            headerRow2.Cells.Add(insertimagetableSeparatorCell);
            ShowInsertTableButton = showInsertTableButton;


            // Link and horizontal-rule buttons end the second row without a trailing separator.
            createlinkButtonCell = AddCellAttributes(CreateCommandButton("setActiveEditor('" + EditorDIV.ClientID + "');cmdExec('CreateLink');" +
                EditorDIV.ClientID + "saveCurrentState()", strCreateLink, linkImage, "linkButton"));
            headerRow2.Cells.Add(createlinkButtonCell);
            ShowCreateLinkButton = showCreateLinkButton;

            insertHrButtonCell = AddCellAttributes(CreateCommandButton("setActiveEditor('" + EditorDIV.ClientID + "');cmdExec('InsertHorizontalRule');" +
                EditorDIV.ClientID + "saveCurrentState()", strHorizontalRow, hrImage, "hrButton"));
            headerRow2.Cells.Add(insertHrButtonCell);
            ShowInsertHRButton = showInsertHRButton;


            #region Mode - Switch
            // In the non-classic styles the active tab image gets a one-pixel coloured border; in
            // the classic style it has none.
            string borderstyle = "border=0 ";
            if (designstyle != DESIGN_STYLE_CLASSIC)
            {
                borderstyle = "style='border-color:rgb(0,32,128)' border='1px' ";
            }
            // The mode strip is written as one HTML string. Its table id carries the ClientID
            // prefix so each editor's strip can be found separately.
            string switchTable = "<table id=" + ClientID.ToString() + "switchtable cellspacing=0 cellpadding=0 border='0px' width=\"100%\">";
            switchTable += "\t<tr>";
            switchTable += "\t\t<td><img src=\"/images/Spacer.gif\" width=\"20\" height=\"1\">";
            // When ShowModeTabs is false, the first cell holds only the spacer image and no tabs
            // are written.
            if (ShowModeTabs == true)
            {
                // Four variants follow, from normal or HTML mode crossed with enabled or disabled.
                // The current mode's tab uses its On image and the border style; the other uses
                // its Off image with no border.
                if (isHTMLMode == false)
                {
                    // When enabled, the tabs get ids prefixed with the editor DIV's ClientID and
                    // onclick handlers. These call setMode(false) for normal and setMode(true) for
                    // HTML, through the ClientID-prefixed function.
                    if (Enabled == true)
                    {
                        switchTable += "\t\t<SPAN style='cursor:hand'><img src='" + normalTabOn + "' " + borderstyle + "alt='' id='" + EditorDIV.ClientID
                        + "normaltab' name='normaltab1' onclick=\"setActiveEditor('" + EditorDIV.ClientID + "');" + ClientID.ToString() + "setMode(false)\"></SPAN>";
                        switchTable += "<SPAN style='cursor:hand'><img src='" + htmlTabOff + "' border='0px' alt='' id='" + EditorDIV.ClientID
                        + "htmltab' name='htmltab1' onclick=\"setActiveEditor('" + EditorDIV.ClientID + "');" + ClientID.ToString() + "setMode(true)\"></SPAN>";
                    }
                    else
                    {
                        // When disabled, the same images appear without ids or onclick, so
                        // clicking them does nothing.
                        switchTable += "\t\t<SPAN style='cursor:hand'><img src='" + normalTabOn + "' " + borderstyle + "alt=''></SPAN>";
                        switchTable += "<SPAN style='cursor:hand'><img src='" + htmlTabOff + "' border='0px' alt=''></SPAN>";
                    }
                }
                else
                {
                    // HTML mode: the highlighted image and border move to the HTML tab, and the
                    // normal tab shows its Off image.
                    if (Enabled == true)
                    {
                        switchTable += "\t\t<SPAN style='cursor:hand'><img src='" + normalTabOff + "' border='0px' alt='' id='" + EditorDIV.ClientID
                        + "normaltab' name='normaltab1' onclick=\"setActiveEditor('" + EditorDIV.ClientID + "');" + ClientID.ToString() + "setMode(false)\"></SPAN>";
                        switchTable += "<SPAN style='cursor:hand'><img src='" + htmlTabOn + "' " + borderstyle + " border='0' alt='' id='" + EditorDIV.ClientID
                        + "htmltab' name='htmltab1' onclick=\"setActiveEditor('" + EditorDIV.ClientID + "');" + ClientID.ToString() + "setMode(true)\"></SPAN>";
                    }
                    else
                    {
                        switchTable += "\t\t<SPAN style='cursor:hand'><img src='" + normalTabOff + "' border='0px' alt=''></SPAN>";
                        switchTable += "<SPAN style='cursor:hand'><img src='" + htmlTabOn + "' " + borderstyle + " border='0px' alt=''></SPAN>";
                    }

                }
            }
            switchTable += "\t\t</td>";
            // The right-hand cell carries a small grey link that calls the client function
            // about().
            switchTable += "\t\t<td align='right'>";
            switchTable += "\t\t<a href='javascript:about()' style='text-decoration:none;color:gray;'><span style='font-family:Arial;font-size:10px;'>EasyWebEdit &copy; 2003&nbsp;</span></a>";
            switchTable += "\t\t</td>";
            switchTable += "\t</tr>";
            switchTable += "</table>";
            // The finished strip goes into the outer table's third row as a single LiteralControl.
            row3cell1.Controls.Add(new LiteralControl(switchTable));
            #endregion
            #region Table - Menu
            // Each row of this array is one table-menu entry. Its columns are the action name
            // passed to TableAction, the icon's element id, the icon source, and the text used
            // both as tooltip and label.
            myMenuItems = new string[,]{
                {
                    "ShowInsertTable", "insertTable1", tableDownImage, strInsertTable + "..."
                },
                {
                    "ModifyTable", "modifyTable2", modifytableImage, strEditTableProperties + "..."
                },
                {
                    "ModifyCell", "modifyCell2", modifycellImage, strEditCellProperties + "..."
                },
                {
                    "InsertColAfter", "colAfter2", insertColAfter, strInsertColumnRight
                },
                {
                    "InsertColBefore", "colBefore2", insertColAfter, strInsertColumnLeft
                },
                {
                    "InsertRowAbove", "rowAbove2", insertRowAbove, strInsertRowAbove
                },
                {
                    "InsertRowBelow", "rowBelow2", insertRowAbove, strInsertRowBelow
                },
                {
                    "DeleteRow", "deleteRow2", deleteRow, strDeleteRow
                },
                {
                    "DeleteCol", "deleteCol2", deleteCol, strDeleteColumn
                },
                {
                    "IncreaseColspan", "increaseSpan2", increaseColspan, strIncreaseColumnSpan
                },
                {
                    "DecreaseColspan", "decreaseSpan2", decreaseColspan, strDecreaseColumnSpan
                }
            };


            // The menu is a hidden DIV whose id is the editor DIV's ClientID plus tableMenu, so
            // each editor has its own. The inner table's id, by contrast, is the fixed
            // tablemenutable.
            TableMenuTable = "<DIV ID='" + EditorDIV.ClientID + "tableMenu' STYLE=\"display:none\"><table ID=\"tablemenutable\" border=\"0\" cellspacing=\"0\" cellpadding=\"0\" width=\"100%\" style=\"" + TableStyle + "\" bgcolor=\"" + TableBackcolor + "\">";


            int i;
            // GetUpperBound(0) is 10 for the eleven entries, so i runs from 0 to 10 inclusive. i
            // is declared outside the loop because the colour loop below reuses it.
            for (i = 0; i <= myMenuItems.GetUpperBound(0); i++)
            {
                // Row handlers call through parent., so they resolve against the parent window of
                // the document the markup ends up in, not against the page holding this hidden
                // DIV. The label is spliced into a double-quoted title attribute.
                TableMenuRow = "  <tr onMouseOver=\"parent.button_over(this);\" onMouseOut=\"parent.button_out(this);\" onMouseDown=\"parent.button_down(this);\" onClick=\"parent.TableAction('" + 
                    myMenuItems[i, 0] + "')\" title=\"" + myMenuItems[i, 3] + "\"> " +
                    "\t<td width=\"21\" height=\"21\" style=\"cursor: hand; font:8pt tahoma; " + TableCol1Style  + "\"><img id=" + myMenuItems[i, 1] + 
                    " border=\"0\" src=\"" + myMenuItems[i, 2] + "\" align=\"absmiddle\"></td>" + 
                    "   <td width='" + TableMenuWidth + "' style=\"cursor: hand; font:" + TableMenuTableFontsize + "pt tahoma; " + TableCol2Style  + "\">       &nbsp;" + 
                    myMenuItems[i, 3] + "&nbsp; </td>" +
                    "  </tr>";
                TableMenuTable += TableMenuRow;

                // A separator row follows entries 2, 4, 6 and 8. That splits the menu into five
                // groups: insert/edit, column inserts, row inserts, deletes and column-span
                // changes. Reordering myMenuItems moves these breaks with the indices, not with
                // the entries.
                if ((i == 2) || (i == 4) || (i == 6) || (i == 8))
                {
                    // Separator rows are 5 high, with the spacer images taken from imagesLocation.
                    TableMenuTable += "<tr height=5>" +
                    "\t<td width=\"21\" height=\"5\" style=\"" + TableCol1Style + "\"><img border=\"0\" src='" + imagesLocation + "/Spacer.gif' align=\"absmiddle\"></td>" +
                    " <td align=center><img src='" + imagesLocation + "/vertical_spacer.gif' width=\"140\" height=\"2\"></td> </tr>";
                }


            }
            // Closing the table and DIV completes the menu, which is added to this control as one
            // literal after the outer table.
            TableMenuTable += "</table></div>";
            this.Controls.Add(new LiteralControl(TableMenuTable));

            #endregion
            #region Color - Menu

            // Fourteen rows of ten six-digit hex colour strings. Each is prefixed with # when
            // written into a swatch's style, and the row and column counts come from GetUpperBound
            // rather than being fixed in the loops.
            string[,] myColors = {
                    {
                        "FF0000", "FFFF00", "00FF00", "00FFFF", "0000FF", "FF00FF", "FFFFFF", "F5F5F5", "DCDCDC", "FFFAFA"
                    },
                    {
                        "D3D3D3", "C0C0C0", "A9A9A9", "808080", "696969", "000000", "2F4F4F", "708090", "778899", "4682B4"
                    },
                    {
                        "4169E1", "6495ED", "B0C4DE", "7B68EE", "6A5ACD", "483D8B", "191970", "000080", "00008B", "0000CD"
                    },
                    {
                        "1E90FF", "00BFFF", "87CEFA", "87CEEB", "ADD8E6", "B0E0E6", "F0FFFF", "E0FFFF", "AFEEEE", "00CED1"
                    },
                    {
                        "5F9EA0", "48D1CC", "00FFFF", "40E0D0", "20B2AA", "008B8B", "008080", "7FFFD4", "66CDAA", "8FBC8F"
                    },
                    {
                        "3CB371", "2E8B57", "006400", "008000", "228B22", "32CD32", "00FF00", "7FFF00", "7CFC00", "ADFF2F"
                    },
                    {
                        "98FB98", "90EE90", "00FF7F", "00FA9A", "556B2F", "6B8E23", "808000", "BDB76B", "B8860B", "DAA520"
                    },
                    {
                        "FFD700", "F0E68C", "EEE8AA", "FFEBCD", "FFE4B5", "F5DEB3", "FFDEAD", "DEB887", "D2B48C", "BC8F8F"
                    },
                    {
                        "A0522D", "8B4513", "D2691E", "CD853F", "F4A460", "8B0000", "800000", "A52A2A", "B22222", "CD5C5C"
                    },
                    {
                        "F08080", "FA8072", "E9967A", "FFA07A", "FF7F50", "FF6347", "FF8C00", "FFA500", "FF4500", "DC143C"
                    },
                    {
                        "FF0000", "FF1493", "FF00FF", "FF69B4", "FFB6C1", "FFC0CB", "DB7093", "C71585", "800080", "8B008B"
                    },
                    {
                        "9370DB", "8A2BE2", "4B0082", "9400D3", "9932CC", "BA55D3", "DA70D6", "EE82EE", "DDA0DD", "D8BFD8"
                    },
                    {
                        "E6E6FA", "F8F8FF", "F0F8FF", "F5FFFA", "F0FFF0", "FAFAD2", "FFFACD", "FFF8DC", "FFFFE0", "FFFFF0"
                    },
                    {
                        "FFFAF0", "FAF0E6", "FDF5E6", "FAEBD7", "FFE4C4", "FFDAB9", "FFEFD5", "FFF5EE", "FFF0F5", "FFE4E1"
                    }
                };
            // The first row is a ten-column preview cell with id color. The swatch handlers pass
            // the name color, which refers to this cell by its id; colspan 10 matches the ten
            // swatches per row.
            string noColor = "<tr><td colspan='10' id=color style='height=20px;font-family: verdana; font-size:12px;'>&nbsp;</td></tr>";
            // The picker is a hidden DIV named from the editor DIV's ClientID plus colorMenu. It
            // takes its border style and background from the design switch.
            string colorMenuTable = "<DIV ID='" + EditorDIV.ClientID + "colorMenu' STYLE=\"display:none\"><table cellpadding='1' cellspacing='5' border='1' bordercolor='#666666' style='cursor: hand;font-family: Verdana; font-size: 7px; " + TableStyle + "' bgcolor='" + TableBackcolor + "'>";
            colorMenuTable += noColor;
            // noColor is reused as a one-row buffer. It is reset to an opening tr for each of the
            // fourteen rows, filled with ten cells, then appended.
            for (i = 0; i <= myColors.GetUpperBound(0); i++)
            {
                noColor = "<tr>";
                for (int j = 0; j <= myColors.GetUpperBound(1); j++)
                {
                    // Each swatch shows its colour on hover through showColor and applies it on
                    // click through doColor. doColor is prefixed with this control's ClientID, so
                    // the choice goes to this editor's handler.
                    noColor += "<td style='height=" + ColorTableCellSize + ";background-color:#" + myColors[i, j] + ";width=" + ColorTableCellSize + "' onMouseOver='parent.showColor(color,this)' onClick='parent." + this.ClientID.ToString() + "doColor(color)'>&nbsp;</td>";
                }
                noColor += "</tr>";
                colorMenuTable += noColor;
            }
            // The final row is a None entry. It uses the same hover and click handlers as the
            // swatches but has no background colour of its own.
            noColor = "<tr><td colspan='10' style='height=15px;font-family: verdana; font-size:10px;' onMouseOver='parent.showColor(color,this)' onClick='parent." + this.ClientID.ToString() + "doColor(color)'>&nbsp;None</td></tr>";
            colorMenuTable += noColor;
            colorMenuTable += "</table></div>";
            this.Controls.Add(new LiteralControl(colorMenuTable));

            #endregion
            #region Table - Dialog
            // The Insert Table dialog is a hidden, absolutely positioned DIV whose inputs have ids
            // prefixed with the editor DIV's ClientID. Defaults are 3 rows, 3 columns, width 100
            // as a percentage, and zero border, padding and spacing. The Insert button passes the
            // values positionally, so their order must match onInsertTableButtonClick. The last
            // argument is true when the percent radio button, the first in its group, is checked.
            TableDialog = "<DIV ID='" + EditorDIV.ClientID + "TableDialog' border=0 style='position: absolute; display: none; visibility: hidden; width: " + DialogWidth + "; height: 300'><table bgColor='" + ColorTranslator.ToHtml(DialogBackColor2) + "' border='0' width='" + DialogWidth + "' cellspacing='0' cellpadding='" + DialogCellpadding + "' style='" + DialogStyle + "' id='tabledialog'>"
                + "<tr> <td bgColor='" + ColorTranslator.ToHtml(DialogBackColor) + "' colSpan='7'> <table><tr><td><img src='" + tableImage + "' border='0'></td><td><B><FONT face=Arial color='" + DialogTitleFontColor + "'>" + strInsertTable + "</FONT></B></td></tr></table>  </td> </tr>"
                + "\t<tr> <td>&nbsp;&nbsp;</td> <td><FONT face=Arial color=black size=" + DialogFontsize + ">" + strRows + ":</FONT></td> <td colSpan='2'><INPUT id='" + EditorDIV.ClientID + "rows' size='1' name='txtRows' value='3'></td> <td>&nbsp;&nbsp;</td> <td><FONT face=Arial color=black size=" + DialogFontsize + ">" + strColumns + ":</FONT></td> <td><INPUT id='" + EditorDIV.ClientID + "columns' size='1' name='txtCols' value='3'></td> </tr>"
                + "\t<tr> <td>&nbsp;&nbsp;</td><td colSpan='6'> <B><FONT face=Arial color=black size=" + DialogFontsize + ">" + strTableAttributes + ":</FONT> </B> </td> </tr>"
                + "\t<tr> <td>&nbsp;&nbsp;</td><td><FONT face=Arial color=black size=" + DialogFontsize + ">" + strWidth + ":</FONT></td> <td><INPUT id='" + EditorDIV.ClientID + "tablewidth' size='1' name='txtWidth' value='100'></td> </td> <td><INPUT type='radio' name='" + EditorDIV.ClientID + "rdoWidthtype' value='percent' checked><FONT face=Arial color=black size=" + DialogFontsize + ">%</FONT></td> <td>&nbsp;&nbsp;</td> <td><FONT face=Arial color=black size=" + DialogFontsize + ">" + strAlignment + ":</FONT>&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;</td> <td> <SELECT id='" + EditorDIV.ClientID + "alignment' name='txtAlignment'> <OPTION value='left' selected>" + strLeft + "</OPTION><OPTION value='center'>" + strCenter + "</OPTION><OPTION value='right'>" + strRight + "</OPTION></SELECT> </td> </tr>"
                + "\t<tr> <td>&nbsp;&nbsp;</td><td></td> <td></td> </td> <td><INPUT type='radio' name='" + EditorDIV.ClientID + "rdoWidthtype' value='pixels'><FONT face=Arial color=black size=" + DialogFontsize + ">px</FONT></td> <td>&nbsp;&nbsp;</td> <td><FONT face=Arial color=black size=" + DialogFontsize + ">" + strBorderSize + ": </FONT></td> <td><INPUT id='" + EditorDIV.ClientID + "bordersize' size='1' name='txtBordersize' value='0'></td> </tr>"
                + "\t<tr> <td>&nbsp;&nbsp;</td><td><FONT face=Arial color=black size=" + DialogFontsize + ">" + strBackgroundColor + ":</FONT></td> <td colSpan='2'><SELECT id='" + EditorDIV.ClientID + "backgroundcolor'>" + GetColorDropDown() + "</td> <td>&nbsp;&nbsp;</td> <td><FONT face=Arial color=black size=" + DialogFontsize + ">" + strCellPadding + ":</FONT></td> <td><INPUT id='" + EditorDIV.ClientID + "cellpadding' size='1' name='txtCellpadding' value='0'></td> </tr>"
                + "\t<tr> <td>&nbsp;&nbsp;</td><td><FONT face=Arial color=black size=" + DialogFontsize + ">" + strBorderColor + ":</FONT></td> <td colSpan='2'><SELECT id='" + EditorDIV.ClientID + "bordercolor'>" + GetColorDropDown() + "</td> <td>&nbsp;&nbsp;</td> <td><FONT face=Arial color=black size=" + DialogFontsize + ">" + strCellSpacing + ":</FONT></td> <td><INPUT id='" + EditorDIV.ClientID + "cellspacing' size='1' name='txtCellspacing' value='0'></td> </tr>" +
                "<tr> <td colspan='4'align='right'><INPUT style='" + TableStyle + "' onclick=\"setActiveEditor('" + EditorDIV.ClientID + "');onInsertTableButtonClick(" + EditorDIV.ClientID + "bordersize.value," + EditorDIV.ClientID + "columns.value," + EditorDIV.ClientID + "rows.value," + EditorDIV.ClientID + "tablewidth.value," + EditorDIV.ClientID + "backgroundcolor.value," + EditorDIV.ClientID + "bordercolor.value," + EditorDIV.ClientID + "cellspacing.value," + EditorDIV.ClientID + "cellpadding.value," + EditorDIV.ClientID + "alignment.value," + EditorDIV.ClientID + "rdoWidthtype[0].checked);" + EditorDIV.ClientID + "saveCurrentState();\" type='button' value='" + strInsertTable + "'></td> <td>&nbsp;&nbsp;</td> <td colspan='2'><INPUT style='" + TableStyle + "' onclick=\"setActiveEditor('" + EditorDIV.ClientID + "');ShowDialog('TableDialog', false);\" type='button' value='" + strCancel + "'></td> </tr></table></DIV>";

            // Each dialog is added as a separate literal, after the colour menu, in the order
            // table, edit-table, cell.
            this.Controls.Add(new LiteralControl(TableDialog));

            // The edit-table dialog's inputs have no default values. Apply passes width, height,
            // cell padding, cell spacing, background colour and border to
            // onModifyTableButtonClick, in that order, then saves state.
            EditTableDialog = "<DIV ID='" + EditorDIV.ClientID + "EditTableDialog' border=0 style='position: absolute; display: none; visibility: hidden; width: " + DialogWidth + "; height: 300'><table bgColor='" + ColorTranslator.ToHtml(DialogBackColor2) + "' border='0' width='" + DialogWidth + "' cellspacing='0' cellpadding='" + DialogCellpadding + "' style='" + DialogStyle + "' id='edittabledialog'>"
                + "<tr> <td bgColor='" + ColorTranslator.ToHtml(DialogBackColor) + "' colSpan='7'> <table><tr><td><img src='" + modifytableImage + "' border='0'></td><td><B><FONT face=Arial size=" + DialogFontsize + " color='" + DialogTitleFontColor + "'>" + strEditTableProperties + "</FONT></B></td></tr></table>  </td> </tr>"
                + "\t<tr> <td>&nbsp;&nbsp;</td><td><FONT face=Arial color=black size=" + DialogFontsize + ">" + strWidth + ":</FONT></td> <td><INPUT id='" + EditorDIV.ClientID + "edittablewidth' size='1' name='txtWidth'></td> </td> <td></td> <td>&nbsp;&nbsp;</td> <td><FONT face=Arial color=black size=" + DialogFontsize + ">" + strCellPadding + ":</FONT>&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;</td> <td> <INPUT id='" + EditorDIV.ClientID + "edittablecellpadding' size='1' name='txtCellPadding'>&nbsp;&nbsp; </td> </tr>"
                + "\t<tr> <td>&nbsp;&nbsp;</td><td><FONT face=Arial color=black size=" + DialogFontsize + ">" + strHeight + ":</FONT></td> <td><INPUT id='" + EditorDIV.ClientID + "edittableheight' size='1' name='txtHeight'></td> </td> <td></td> <td>&nbsp;&nbsp;</td> <td><FONT face=Arial color=black size=" + DialogFontsize + ">" + strCellSpacing + ":</FONT>&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;</td> <td> <INPUT id='" + EditorDIV.ClientID + "edittablecellspacing' size='1' name='txtCellSpacing'> </td> </tr>"
                + "\t<tr> <td>&nbsp;&nbsp;</td><td><FONT face=Arial color=black size=" + DialogFontsize + ">" + strBackgroundColor + ":</FONT></td> <td colSpan='2'><SELECT id='" + EditorDIV.ClientID + "edittablebackgroundcolor'>" + GetColorDropDown() + "</td> <td>&nbsp;&nbsp;</td> <td> <FONT face=Arial color=black size=" + DialogFontsize + ">" + strBorder + ":</FONT>&nbsp;&nbsp;&nbsp;&nbsp; </td><td><INPUT id='" + EditorDIV.ClientID + "edittableborder' size='1' name='txtBorderWidth'></td> </tr>" +
                "<tr> <td colspan='4'align='right'><INPUT style='" + TableStyle + "' onclick=\"setActiveEditor('" + EditorDIV.ClientID + "');onModifyTableButtonClick(" + EditorDIV.ClientID + "edittablewidth.value," + EditorDIV.ClientID + "edittableheight.value," + EditorDIV.ClientID + "edittablecellpadding.value," + EditorDIV.ClientID + "edittablecellspacing.value," + EditorDIV.ClientID + "edittablebackgroundcolor.value," + EditorDIV.ClientID + "edittableborder.value);" + EditorDIV.ClientID + "saveCurrentState();\" type='button' value='" + strApply + "'></td> <td>&nbsp;&nbsp;</td> <td colspan='2'><INPUT style='" + TableStyle + "' onclick=\"setActiveEditor('" + EditorDIV.ClientID + "');ShowDialog('EditTableDialog',false);\" type='button' value='" + strCancel + "'></td> </tr></table></DIV>";

            // Added directly after the Insert Table dialog so both dialogs share the same design
            // values.
            this.Controls.Add(new LiteralControl(EditTableDialog));

            // The cell dialog collects width, height, background colour and horizontal alignment
            // and passes them to onModifyTableCellButtonClick in that order. The alignment option
            // values None, Left, Center and Right are fixed and do not depend on the language.
            CellDialog = "<DIV ID='" + EditorDIV.ClientID + "CellDialog' border=0 style='position: absolute; display: none; visibility: hidden; width: " + DialogWidth + "; height: 300'><table bgColor='" + ColorTranslator.ToHtml(DialogBackColor2) + "' border='0' width='" + DialogWidth + "' cellspacing='0' cellpadding='" + DialogCellpadding + "' style='" + DialogStyle + "' id='celldialog'>"
            + "<tr> <td bgColor='" + ColorTranslator.ToHtml(DialogBackColor) + "' colSpan='7'> <table><tr><td><img src='" + modifycellImage + "' border='0'></td><td><B><FONT face=Arial size=" + DialogFontsize + " color='" + DialogTitleFontColor + "'>" + strEditCellProperties + "</FONT></B></td></tr></table>  </td> </tr>"
            + "\t<tr> <td>&nbsp;&nbsp;</td><td><FONT face=Arial color=black size=" + DialogFontsize + ">" + strWidth + ":</FONT></td> <td><INPUT id='" + EditorDIV.ClientID + "cellwidth' size='1' name='txtWidth'></td> </td> <td></td> <td>&nbsp;&nbsp;</td> <td><FONT face=Arial color=black size=" + DialogFontsize + ">" + strHeight + ":</FONT>&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;</td> <td>  <INPUT id='" + EditorDIV.ClientID + "cellheight' size='1' name='txtHeight'></td> </tr>"
            + "\t<tr> <td>&nbsp;&nbsp;</td><td><FONT face=Arial color=black size=" + DialogFontsize + ">" + strBackgroundColor + ":</FONT></td> <td>  <SELECT id='" + EditorDIV.ClientID + "cellbackgroundcolor'>" + GetColorDropDown() + "</td> </td> <td></td> <td>&nbsp;&nbsp;</td> <td><FONT face=Arial color=black size=" + DialogFontsize + ">" + strHorizontalAlignment + ":</FONT>&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;</td> <td> <SELECT id='" + EditorDIV.ClientID + "cellhoralignment' name='txtHorAlignment'> <OPTION value='None'>" + strNone + "</OPTION><OPTION value='Left'>" + strLeft + "</OPTION><OPTION value='Center'>" + strCenter + "</OPTION><OPTION value='Right'>" + strRight + "</OPTION></SELECT> </td> </tr>" +
            "<tr> <td colspan='4'align='right'><INPUT style='" + TableStyle + "' onclick=\"setActiveEditor('" + EditorDIV.ClientID + "');onModifyTableCellButtonClick(" + EditorDIV.ClientID + "cellwidth.value," + EditorDIV.ClientID + "cellheight.value," + EditorDIV.ClientID + "cellbackgroundcolor.value," + EditorDIV.ClientID + "cellhoralignment.value);" + EditorDIV.ClientID + "saveCurrentState();\" type='button' value='" + strApply + "'></td> <td>&nbsp;&nbsp;</td> <td colspan='2'><INPUT style='" + TableStyle + "' onclick=\"setActiveEditor('" + EditorDIV.ClientID + "');ShowDialog('CellDialog', false);\" type='button' value='" + strCancel + "'></td> </tr></table></DIV>";

            // Adding the cell dialog completes the three table dialogs.
            this.Controls.Add(new LiteralControl(CellDialog));
            #endregion
            #region Image - Dialog
            // The image dialog is built as a plain Control holding several literals rather than
            // one string. It renders the same way, as consecutive markup.
            Control imgdialog = new Control();
            imgdialog.Controls.Add(new LiteralControl("<DIV ID='" + EditorDIV.ClientID + "ImageDialog' border=0 style='position: absolute; display: none; visibility: hidden; width: " + DialogWidth + "; height: 300'>"));
            imgdialog.Controls.Add(new LiteralControl("<table bgColor='" + ColorTranslator.ToHtml(DialogBackColor2) + "' border='0' width='" + DialogWidth + "' cellspacing='0' cellpadding='" + DialogCellpadding + "' style='" + DialogStyle + "' id='imagedialog'>"));
            imgdialog.Controls.Add(new LiteralControl("<tr> <td bgColor='" + ColorTranslator.ToHtml(DialogBackColor) + "' colSpan='5'> <table><tr><td><img src='" + imageImage + "' border='0'></td><td><B><FONT face=Arial color='" + DialogTitleFontColor + "'>" + strInsertImage + "</FONT></B></td></tr></table> </td> </tr>"));
            imgdialog.Controls.Add(new LiteralControl("<tr> <td width='2'></td> <td colSpan='4'><FONT face=Arial color=black size=" + DialogFontsize + ">" + strImageSource + ":</FONT>"));
            // This input's id uses this control's ClientID plus _imgsrc, not the editor DIV prefix
            // used by the other fields. The Insert button below reads it by that same name.
            imgdialog.Controls.Add(new LiteralControl( "<input type='text' id='" + this.ClientID.ToString() + "_imgsrc'/>" ));
            imgdialog.Controls.Add(new LiteralControl(" </td> </tr>"));
            imgdialog.Controls.Add(new LiteralControl("<tr> <td></td> <td colSpan='4'><FONT face=Arial color=black size=" + DialogFontsize + ">" + strAlternativeText + ":</FONT><INPUT id='" + EditorDIV.ClientID + "alttxt' size='20' name='txtAltTxt' value=''> </td> </tr>"));
            // The height input's id is spelled imageheigth, and the Insert button's handler uses
            // the same spelling. Renaming one without the other would break the lookup.
            imgdialog.Controls.Add(new LiteralControl("<tr> <td></td> <td><FONT face=Arial color=black size=" + DialogFontsize + ">" + strHeight + ":</FONT></td><td><INPUT id='" + EditorDIV.ClientID + "imageheigth' size='1' name='txtHeigth'></td> <td><FONT face=Arial color=black size=" + DialogFontsize + ">" + strHorizontalSpace + ":</FONT></td> <td> <INPUT id='" + EditorDIV.ClientID + "imagehorspace' size='1' name='txtHorSpace'> </td> </tr>"));
            imgdialog.Controls.Add(new LiteralControl("<tr> <td></td> <td><FONT face=Arial color=black size=" + DialogFontsize + ">" + strWidth + ":</FONT></td><td><INPUT id='" + EditorDIV.ClientID + "imagewidth' size='1' name='txtWidth'></td> <td><FONT face=Arial color=black size=" + DialogFontsize + ">" + strVerticalSpace + ":</FONT></td> <td> <INPUT id='" + EditorDIV.ClientID + "imagevertspace' size='1' name='txtVertSpace'> </td> </tr>"));
            imgdialog.Controls.Add(new LiteralControl("<tr> <td></td><td><FONT face=Arial color=black size=" + DialogFontsize + ">" + strAlignment + ":</FONT></td><td> <SELECT id='" + EditorDIV.ClientID + "imgalignment' name='txtAlignment'> <OPTION value='left' selected>" + strLeft + "</OPTION><OPTION value='center'>" + strCenter + "</OPTION><OPTION value='right'>" + strRight + "</OPTION></SELECT> </td>   <td><FONT face=Arial color=black size=" + DialogFontsize + ">" + strBorderSize + ":</FONT></td> <td><INPUT id='" + EditorDIV.ClientID + "imgbordersize' size='1' name='txtBordersize' value='0'></td> </tr>"));
            imgdialog.Controls.Add(new LiteralControl("<tr> <td></td><td colSpan='4'></td> </tr>"));
            // The arguments are passed in the order source, alt text, width, height, horizontal
            // space, vertical space, border size and alignment, then state is saved after the
            // image is inserted.
            imgdialog.Controls.Add(new LiteralControl("<tr> <td></td><td colSpan='2' align='right'><INPUT style='" + TableStyle + "' onclick=\"setActiveEditor('" + EditorDIV.ClientID + "');onInsertImageButtonClick(" + this.ClientID + "_imgsrc.value," + EditorDIV.ClientID + "alttxt.value," + EditorDIV.ClientID + "imagewidth.value," + EditorDIV.ClientID + "imageheigth.value," + EditorDIV.ClientID + "imagehorspace.value," + EditorDIV.ClientID + "imagevertspace.value," + EditorDIV.ClientID + "imgbordersize.value," + EditorDIV.ClientID + "imgalignment.value);" + EditorDIV.ClientID + "saveCurrentState();\" type='button' value='" + strInsertImage + "'></td> <td colSpan='2'><INPUT style='" + TableStyle + "' onclick=\"setActiveEditor('" + EditorDIV.ClientID + "');ShowDialog('ImageDialog', false);\" type='button' value='" + strCancel + "'></td> </tr>"));
            imgdialog.Controls.Add(new LiteralControl("</table>"));
            imgdialog.Controls.Add(new LiteralControl("</DIV>"));
            // The finished dialog container is added as one child of this control.
            this.Controls.Add(imgdialog);

            #endregion

            // These four hidden inputs are named with the ClientID prefix, so each editor instance
            // gets its own set. Being form inputs, they are submitted with every postback under
            // these names.
            this.Page.RegisterHiddenField(this.ClientID.ToString() + "XYZ", "");
            this.Page.RegisterHiddenField(this.ClientID.ToString() + "guidelineson", "");
            this.Page.RegisterHiddenField(this.ClientID.ToString() + "paragraphon", "");
            this.Page.RegisterHiddenField(this.ClientID.ToString() + "ishtmlmode", "");
            
            // An invisible, editable scratch DIV with the fixed id myTempArea, added after all
            // dialogs.
            this.Controls.Add(new LiteralControl("<div id='myTempArea' STYLE='position: absolute;visibility:hidden' contentEditable></div>"));
            // The client script is registered last, after every element and id it may refer to has
            // been added to the tree.
            AddClientScript();
        }

    }
}
