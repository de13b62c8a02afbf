/*
 * Tracks which elements on a canvas are selected and how many are under the mouse, using attached
 * properties and static state shared by every instance. Selection goes through
 * SetElementIsSelected, which keeps a static collection in step with the ElementIsSelected flag
 * and resets FieldColor on deselect. The bulk clears use a private variant that leaves the
 * collection alone while they enumerate it. Adding or removing a child on the canvas clears its
 * flags.
 */
using System;
using System.Collections.ObjectModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace LEDController
{
    public class CanvasWithSelection : Canvas
    {
        // Режим редактирования
        public static VideoEditingMode EditMode = VideoEditingMode.NONE;

        /// <summary>
        /// MouseOverObjectChanged keeps this in step with the elements whose MouseIsOverObject flag
        /// is currently true.
        /// </summary>
        public static int MouseOverObjectCount = 0;      //Количество объектов в фокусе мыши

        /************************************************************
         * Опрделяем, пересекаются ли две прямоугольные области.
         * Функция возвращает true, если области пересекаются.
         * **********************************************************/ 
        public static bool CheckRectOverlap(Int32 X1, Int32 X2, Int32 W1, Int32 W2, Int32 Y1, Int32 Y2, Int32 H1, Int32 H2)
        {
            // The W and H values are compared against the other rectangle's X and Y, so they act
            // as far edges, not sizes. Edges that only touch count as no overlap: X1=0, W1=10,
            // X2=10, W2=20 makes W1 <= X2 true and the result false.
            return !(((W1 <= X2) || (W2 <= X1)) || ((H1 <= Y2) || (H2 <= Y1)));
        }

        public static bool GetMouseIsOverObject(DependencyObject obj)
        {
            return (bool)obj.GetValue(MouseIsOverObjectProperty);
        }

        public static void SetMouseIsOverObject(DependencyObject obj, bool value)
        {
            obj.SetValue(MouseIsOverObjectProperty, value);
        }

        public static readonly DependencyProperty MouseIsOverObjectProperty =
        DependencyProperty.RegisterAttached("MouseIsOverObject",
        typeof(Boolean), typeof(CanvasWithSelection), new PropertyMetadata(false,
        new PropertyChangedCallback(MouseOverObjectChanged)));

        private static void MouseOverObjectChanged(DependencyObject d,
        DependencyPropertyChangedEventArgs e)
        {
            // WPF calls this only when the value actually changes, so setting true twice on one
            // element counts it once.
            if ((bool)e.NewValue)
            {
                MouseOverObjectCount++;
            }
            else if (MouseOverObjectCount > 0)
            {
                // The guard keeps the shared count at zero or above.
                MouseOverObjectCount--;
            }
        }


        public static int MaxLeft = 0;
        public static int MaxRight = 0;
        public static int MaxTop = 0;
        public static int MaxBottom = 0;
        public static int CurLeft = 0;
        public static int CurRight = 0;
        public static int CurTop = 0;
        public static int CurBottom = 0;

        public static readonly DependencyProperty ElementIsSelectedProperty = DependencyProperty.RegisterAttached(
        "ElementIsSelected", typeof(bool), typeof(CanvasWithSelection), new PropertyMetadata(false));

        // Все выделеные элементы
        private static ObservableCollection<DependencyObject> _selectedItems = new ObservableCollection<DependencyObject>();

        /// <summary>
        /// Устанавливаем признак выбран элемент или нет
        /// </summary>
        public static void SetElementIsSelected(DependencyObject element, bool value)
        {

            // Deselecting restores the registered default FieldColor as a local value on the
            // element.
            if (value == false)
            {
                SetFieldColor(element, FieldColorProperty.DefaultMetadata.DefaultValue as SolidColorBrush);
            }

            // The Contains check keeps each element in the collection at most once, and removing
            // only a present element makes repeated false calls harmless.
            if (value == true && !_selectedItems.Contains(element))
            {
                _selectedItems.Add(element);
            }
            else
            {
                if (value == false && _selectedItems.Contains(element))
                {
                    _selectedItems.Remove(element);
                }
            }

            // The flag is written even when the collection did not change, so it always matches
            // the value passed in.
            element.SetValue(ElementIsSelectedProperty, value);
        }

        /// <summary>
        /// Устанавливаем признак выбран элемент или нет
        /// </summary>
        private static void _SetElementIsSelected(DependencyObject element, bool value)
        {

            // Unlike the public setter, this leaves _selectedItems untouched, which lets the
            // bulk-clear methods call it while enumerating that collection; changing an
            // ObservableCollection during foreach throws.
            if (value == false)
            {
                SetFieldColor(element, FieldColorProperty.DefaultMetadata.DefaultValue as SolidColorBrush);
            }

            element.SetValue(ElementIsSelectedProperty, value);

        }

        /// <summary>
        /// Получаем признак выбран ли элемент или нет
        /// </summary>
        public static bool GetElementIsSelected(DependencyObject element)
        {
            return (bool)element.GetValue(ElementIsSelectedProperty);
        }

        public static void SetNoElementIsSelected()
        {
            if (_selectedItems != null)
            {
                foreach (DependencyObject element in _selectedItems)
                {
                    _SetElementIsSelected(element, false);
                }
                // Clearing after the loop, not inside it, keeps the enumeration valid.
                _selectedItems.Clear();
            }
        }


        public static ObservableCollection<DependencyObject> GetAllElementIsSelected()
        {
            // Returns the live collection, so callers see later changes and any change they make
            // alters the selection itself.
            if (_selectedItems != null)return _selectedItems;
            else return new ObservableCollection<DependencyObject>();
        }

        public static void SetOnlyElementIsSelected(DependencyObject element)
        {
            if (_selectedItems != null)
            {
                foreach (DependencyObject item in _selectedItems)
                {
                    _SetElementIsSelected(item, false);
                }
                _selectedItems.Clear();
                // Uses the public setter so the element goes back into the emptied collection; if
                // it was selected before, it ends up as the single item.
                SetElementIsSelected(element, true);
            }
        }

        /// <summary>
        /// The default brush is white at alpha 128, about half opacity; the deselect paths read it
        /// back through DefaultMetadata.
        /// </summary>
        public static readonly DependencyProperty FieldColorProperty = DependencyProperty.RegisterAttached(
        "FieldColor", typeof(System.Windows.Media.Brush), typeof(CanvasWithSelection), new PropertyMetadata(new SolidColorBrush(Color.FromArgb(128, 255, 255, 255))));

        public static void SetFieldColor(DependencyObject element, Brush value)
        {
            element.SetValue(FieldColorProperty, value);
        }


        /// <summary>
        /// Сбрасываем выделение при добавлении и удалении дочерних элементов
        /// </summary>
        protected override void OnVisualChildrenChanged(DependencyObject visualAdded, DependencyObject visualRemoved)
        {
            if (visualAdded != null)
            {
                // Deselecting a newly added child also overwrites its FieldColor with the default.
                SetElementIsSelected(visualAdded, false);
            }

            if (visualRemoved != null)
            {
                SetElementIsSelected(visualRemoved, false);
                // Clearing the mouse-over flag of a removed child decrements MouseOverObjectCount
                // if the flag was set, so removed elements do not stay counted.
                SetMouseIsOverObject(visualRemoved, false);
            }
            base.OnVisualChildrenChanged(visualAdded, visualRemoved);
        }
    }

}
