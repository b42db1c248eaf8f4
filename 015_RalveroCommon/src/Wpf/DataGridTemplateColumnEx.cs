/*
 * Lets XAML write a template column's CellTemplate directly as element content, without a property
 * element.
 */
using System.Windows;
using System.Windows.Controls;
using System.ComponentModel;
using System.Windows.Markup;

namespace Ralvero.Common.Wpf
{
    [ContentProperty("CellTemplate")]
    [DefaultProperty("CellTemplate")]
    public class DataGridTemplateColumnEx : DataGridTemplateColumn
    {
    }
}
