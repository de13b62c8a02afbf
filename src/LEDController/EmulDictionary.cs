/*
 * Handles left mouse presses on Grid elements in this dictionary's templates, acting on the
 * ContentControl held as the Grid's DataContext through CanvasAutoSized's selection members and
 * bound fields.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Input;
using System.Windows.Markup;

namespace LEDController
{
    public partial class EmulDictionary : ResourceDictionary
    {
        /// <summary>
        /// Выделяем элемент при нажатии левой кнопкой мыши
        /// </summary>
        private void EmRectMouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            var d = sender as System.Windows.Controls.Grid;
            if (d != null)
            {
                var c = d.DataContext as System.Windows.Controls.ContentControl;

                // A press on an unselected item makes it the only selection and stops. A press on
                // an already selected item falls through, and with one item selected it does
                // nothing.
                if (c != null && CanvasAutoSized.GetElementIsSelected(c) == false)
                {
                    CanvasAutoSized.SetOnlyElementIsSelected(c);
                    return;
                }
                //Если элемент выделен и если количество выделеных элементов больше одного, то определяем границы выделения
                if (c != null && CanvasAutoSized.GetAllElementIsSelected().Count > 1)
                {
                    var Items = CanvasAutoSized.GetAllElementIsSelected();
                    // Min runs over doubles and Convert.ToInt32 then rounds to nearest with ties
                    // to even: lefts of 12.5 and 40 give 12.
                    CanvasAutoSized.MaxLeft = Convert.ToInt32(Items.Min(o => System.Windows.Controls.Canvas.GetLeft(o as System.Windows.Controls.Control)));
                    CanvasAutoSized.MaxTop = Convert.ToInt32(Items.Min(o => System.Windows.Controls.Canvas.GetTop(o as System.Windows.Controls.Control)));
                    // The right and bottom limits are fixed values, and the Cur fields restart at
                    // zero on every such press.
                    CanvasAutoSized.MaxRight = 5000;
                    CanvasAutoSized.MaxBottom = 5000;
                    CanvasAutoSized.CurLeft = 0;
                    CanvasAutoSized.CurRight = 0;
                    CanvasAutoSized.CurTop = 0;
                    CanvasAutoSized.CurBottom = 0;
                }
            }
        }
    }
}
