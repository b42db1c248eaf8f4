/*
 * A boolean input made of two radio buttons. Value, TrueText, FalseText, VisualStyle and
 * ReversArrange are dependency properties that all call Draw on change. Draw rewrites both
 * buttons' checked state and captions and rearranges them in a grid. When a button becomes
 * checked, its handler writes Value and raises the bubbling ValueChanged routed event for hosts to
 * handle.
 */
using Ralvero.Common.Data;
using System.Windows;
using System.Windows.Controls;
using System.ComponentModel;

namespace Ralvero.Common.Wpf
{
    /// <summary>
    /// BoolBox.xaml の相互作用ロジック
    /// </summary>
    [DefaultEvent("ValueChanged")]
	[TypeConverter(typeof(Common.UI.CommentPropertyConverter))]
	public partial class BoolBox : UserControl
    {
        /// <summary>
        /// The event bubbles, so a parent element can handle ValueChanged from any BoolBox inside
        /// it.
        /// </summary>
        public static RoutedEvent ValueChangedEvent = EventManager.RegisterRoutedEvent("ValueChanged", RoutingStrategy.Bubble, typeof(RoutedEventHandler), typeof(BoolBox));
        public event RoutedEventHandler ValueChanged
        {
            add { AddHandler(ValueChangedEvent, value); }
            remove { RemoveHandler(ValueChangedEvent, value); }
        }

        /// <summary>
        /// Defaults to true, so the true button starts checked.
        /// </summary>
        public static readonly DependencyProperty ValueProperty = DependencyProperty.Register("Value", typeof(bool), typeof(BoolBox), new PropertyMetadata(true, OnChanged));
		[Bindable(true)]
        public bool Value
        {
            get { return (bool)GetValue(ValueProperty); }
            set { SetValue(ValueProperty, value); }
        }

		/// <summary>
		/// Horizon is the default. Draw treats Vertical and LeftAlign specially and lays out any
		/// other style the same as Horizon.
		/// </summary>
		public static readonly DependencyProperty VisualStyleProperty = DependencyProperty.Register("VisualStyle", typeof(Common.UI.BoolBoxStyle), typeof(BoolBox), new PropertyMetadata(Common.UI.BoolBoxStyle.Horizon, OnChanged));
		[Bindable(true)]
		public Common.UI.BoolBoxStyle VisualStyle
		{
			get { return (Common.UI.BoolBoxStyle)GetValue(VisualStyleProperty); }
			set { SetValue(VisualStyleProperty, value); }
		}

        public static readonly DependencyProperty TrueTextProperty = DependencyProperty.Register("TrueText", typeof(string), typeof(BoolBox), new PropertyMetadata("true", OnChanged));
		[Bindable(true)]
		public string TrueText
        {
            get { return (string)GetValue(TrueTextProperty); }
            set { SetValue(TrueTextProperty, value); }
        }

        public static readonly DependencyProperty FalseTextProperty = DependencyProperty.Register("FalseText", typeof(string), typeof(BoolBox), new PropertyMetadata("false", OnChanged));
		[Bindable(true)]
		public string FalseText
        {
            get { return (string)GetValue(FalseTextProperty); }
            set { SetValue(FalseTextProperty, value); }
        }

        /// <summary>
        /// Swaps which button comes first; see LeftCtl and RightCtl.
        /// </summary>
        public static readonly DependencyProperty ReversArrangeProperty = DependencyProperty.Register("ReversArrange", typeof(bool), typeof(BoolBox), new PropertyMetadata(false, OnChanged));
		[Bindable(true)]
		public bool ReversArrange
        {
            get { return (bool)GetValue(ReversArrangeProperty); }
            set { SetValue(ReversArrangeProperty, value); }
        }

        /// <summary>
        /// One callback serves all five properties, so any change redraws the whole control rather
        /// than just the part that changed.
        /// </summary>
        private static void OnChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            (d as BoolBox)?.Draw();
        }

		public BoolBox()
        {
            InitializeComponent();
            // Property defaults do not raise OnChanged, so the initial state is drawn here, after
            // InitializeComponent has created the named buttons and grid parts.
            Draw();
        }

        private void Draw()
        {
            Skin.ExceptionIgnore(() =>
            {
                // Both buttons are set explicitly, so the display follows Value when it is changed
                // from code or through a binding.
                trueRadioButton.IsChecked = Value;
                trueRadioButton.Content = TrueText;
                falseRadioButton.IsChecked = Value.Not();
                falseRadioButton.Content = FalseText;

                // Vertical gives two star rows and a zero-width second column, placing the second
                // button below the first. Other styles give a zero-height second row and two
                // columns, and LeftAlign sizes the first column to its content.
                row1.Height = new GridLength(1.0, GridUnitType.Star);
                row2.Height = VisualStyle == Common.UI.BoolBoxStyle.Vertical ? new GridLength(1.0, GridUnitType.Star) : new GridLength(0);
                col1.Width = VisualStyle == Common.UI.BoolBoxStyle.LeftAlign ? new GridLength(1.0, GridUnitType.Auto) : new GridLength(1.0, GridUnitType.Star);
                col2.Width = VisualStyle == Common.UI.BoolBoxStyle.Vertical ? new GridLength(0) : new GridLength(1.0, GridUnitType.Star);
                
                // Positions are reassigned on every draw, since ReversArrange can swap which
                // button is LeftCtl.
                Grid.SetRow(LeftCtl, 0);
                Grid.SetColumn(LeftCtl, 0);
                Grid.SetRow(RightCtl, VisualStyle == Common.UI.BoolBoxStyle.Vertical ? 1 : 0);
                Grid.SetColumn(RightCtl, VisualStyle == Common.UI.BoolBoxStyle.Vertical ? 0 : 1);
            });
        }

        /// <summary>
        /// With ReversArrange false, the true button goes in the first cell; otherwise the false
        /// button does.
        /// </summary>
        private RadioButton LeftCtl => ReversArrange.Not() ? trueRadioButton : falseRadioButton;
        private RadioButton RightCtl => ReversArrange.Not() ? falseRadioButton : trueRadioButton;

        /// <summary>
        /// Setting Value redraws through OnChanged before ValueChanged is raised, so handlers
        /// already read the new Value.
        /// </summary>
        private void trueRadioButton_Checked(object sender, RoutedEventArgs e)
        {
            Value = true;
            RaiseEvent(new RoutedEventArgs(ValueChangedEvent));
        }

        private void falseRadioButton_Checked(object sender, RoutedEventArgs e)
        {
            Value = false;
            RaiseEvent(new RoutedEventArgs(ValueChangedEvent));
        }
    }
}
