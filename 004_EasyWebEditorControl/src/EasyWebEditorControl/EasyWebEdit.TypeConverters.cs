/*
 * Supplies two string converters that give the designer's property grid a fixed drop-down of
 * choices, one for the editor's design style and one for its language. Each converter returns a
 * static list from GetStandardValues, and GetStandardValuesSupported returns true so that the list
 * is offered. GetStandardValuesExclusive is not overridden, so the StringConverter default of
 * false still lets a value outside the list be typed in.
 */
using System.ComponentModel;
using System.Drawing.Design;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using System.Resources;
using System.Security.Cryptography;
using System.Drawing;
using System.Drawing.Imaging;

namespace EasyWebEditorControl
{
	public partial class EasyWebEdit : System.Web.UI.WebControls.WebControl, INamingContainer
	{
		#region TypeConverters
		internal class StyleConverter : StringConverter
		{
			/// <summary>
			/// The list is built once and shared by every converter instance. The order here is the
			/// order shown in the drop-down.
			/// </summary>
			private static TypeConverter.StandardValuesCollection defaultStyles = new TypeConverter.StandardValuesCollection(new string[] {
				EasyWebEdit.DESIGN_STYLE_CONTEMPORARY_SMALL,
				EasyWebEdit.DESIGN_STYLE_CONTEMPORARY_BIG,
				EasyWebEdit.DESIGN_STYLE_CLASSIC
			});

			public override bool GetStandardValuesSupported(ITypeDescriptorContext context)
			{
				return true;
			}

			public override TypeConverter.StandardValuesCollection GetStandardValues(ITypeDescriptorContext context) 
			{
				return defaultStyles;
			}
		} 

		internal class LanguageConverter : StringConverter
		{
			/// <summary>
			/// Holds the sixteen language constants. Like the style list, it is built once and
			/// shared.
			/// </summary>
			private static TypeConverter.StandardValuesCollection defaultStyles = new TypeConverter.StandardValuesCollection(new string[] {
				EasyWebEdit.LANGUAGE_ENGLISH,
				EasyWebEdit.LANGUAGE_SPANISH,
				EasyWebEdit.LANGUAGE_FRENCH,
				EasyWebEdit.LANGUAGE_ITALIAN,
				EasyWebEdit.LANGUAGE_RUSSIAN,
				EasyWebEdit.LANGUAGE_GERMAN,
				EasyWebEdit.LANGUAGE_DUTCH,
				EasyWebEdit.LANGUAGE_POLISH,
				EasyWebEdit.LANGUAGE_SWEDISH,
				EasyWebEdit.LANGUAGE_NORWEGIAN,
				EasyWebEdit.LANGUAGE_DANISH,
				EasyWebEdit.LANGUAGE_GREEK,
				EasyWebEdit.LANGUAGE_PORTUGUESE,
				EasyWebEdit.LANGUAGE_TURKISH,
				EasyWebEdit.LANGUAGE_ISLANDIC,
				EasyWebEdit.LANGUAGE_PERSIAN
			});
			/// <summary>
			/// Without this returning true, the property grid shows a plain text box with no
			/// drop-down.
			/// </summary>
			public override bool GetStandardValuesSupported(ITypeDescriptorContext context)
			{
				return true;
			}

			public override TypeConverter.StandardValuesCollection GetStandardValues(ITypeDescriptorContext context) 
			{
				return defaultStyles;
			}
		} 
		#endregion
	}
}
