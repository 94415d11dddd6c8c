// Stand-in for DevExpress WinForms (not served here): DevExpress.Utils, DevExpress.LookAndFeel and
// DevExpress.Data, written from this project's callers only. Look-and-feel and appearance are accepted and ignored.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Linq;

namespace DevExpress.Utils
{
    public enum DefaultBoolean { True, False, Default }
    public enum FormatType { None, Numeric, DateTime, Custom }
    public enum WordWrap { Default, Wrap, NoWrap }

    /// <summary>How a value is shown: FormatString applied through String.Format or IFormattable.</summary>
    public class FormatInfo
    {
        public string FormatString { get; set; } = "";
        public FormatType FormatType { get; set; }

        internal string GetDisplayText(object value)
        {
            if (value == null || value == DBNull.Value) return "";
            if (FormatType == FormatType.None || string.IsNullOrEmpty(FormatString)) return Convert.ToString(value);
            if (FormatString.Contains("{")) return string.Format(FormatString, value);
            return value is IFormattable f ? f.ToString(FormatString, CultureInfo.CurrentCulture) : Convert.ToString(value);
        }
    }

    public class TextOptions
    {
        public WordWrap WordWrap { get; set; }
    }

    public class AppearanceOptions
    {
        public bool UseForeColor { get; set; }
        public bool UseFont { get; set; }
        public bool UseTextOptions { get; set; }
        public bool UseImage { get; set; }
        public bool UseBorderColor { get; set; }
    }

    /// <summary>Colours and font of a part; the grid applies BackColor/ForeColor/Font that row and cell style handlers set.</summary>
    public class AppearanceObject
    {
        public Color BackColor { get; set; } = Color.Empty;
        public Color BackColor2 { get; set; } = Color.Empty;
        public Color ForeColor { get; set; } = Color.Empty;
        public Font Font { get; set; }
        public AppearanceOptions Options { get; } = new AppearanceOptions();
        public TextOptions TextOptions { get; } = new TextOptions();
    }

    /// <summary>The images of an <see cref="ImageCollection"/>, by index and by key.</summary>
    public class Images : List<Image>
    {
        readonly List<string> keys = new List<string>();

        public Image this[string key]
        {
            get { int i = keys.IndexOf(key); return i >= 0 && i < Count ? base[i] : null; }
        }

        internal void Put(Image image, string key)
        {
            Add(image);
            while (keys.Count < Count - 1) keys.Add(null);
            keys.Add(key);
        }

        /// <summary>Names the image at index; the placeholder resources hold no images, so missing places are filled with blanks.</summary>
        public void SetKeyName(int index, string name)
        {
            while (Count <= index) Add(null);
            while (keys.Count <= index) keys.Add(null);
            keys[index] = name;
        }
    }

    /// <summary>A list of images that bars, ribbons and grids pick by index.</summary>
    public class ImageCollection : Component, ISupportInitialize
    {
        public ImageCollection() { }
        public ImageCollection(IContainer container) { container?.Add(this); }

        public Images Images { get; } = new Images();
        public Size ImageSize { get; set; } = new Size(16, 16);

        /// <summary>Images stored in a resource; a stand-in streamer (see <see cref="ImageCollectionStreamer"/>) adds its images.</summary>
        public ImageCollectionStreamer ImageStream
        {
            get => new ImageCollectionStreamer(Images.ToArray());
            set { if (value != null) foreach (var image in value.Images) Images.Add(image); }
        }

        public void AddImage(Image image) => Images.Put(image, null);
        public void AddImage(Image image, string key) => Images.Put(image, key);

        public void BeginInit() { }
        public void EndInit() { }

        internal static Image Get(object images, int index)
        {
            var list = (images as ImageCollection)?.Images;
            return list != null && index >= 0 && index < list.Count ? list[index] : null;
        }
    }

    /// <summary>
    /// The resource form of an <see cref="ImageCollection"/>. In a .resx an entry of this type (with its assembly name)
    /// may have an empty value (no images) or a base64 value (text or byte array) of images, each a PNG preceded by
    /// its length as an Int32; the type converter reads both.
    /// </summary>
    [Serializable, TypeConverter(typeof(ImageCollectionStreamerConverter))]
    public class ImageCollectionStreamer
    {
        internal ImageCollectionStreamer(Image[] images) { Images = images; }
        internal Image[] Images { get; }

        internal static ImageCollectionStreamer FromBytes(byte[] data)
        {
            var images = new List<Image>();
            for (int at = 0; data != null && at + 4 <= data.Length;)
            {
                int length = BitConverter.ToInt32(data, at);
                at += 4;
                images.Add(Image.FromStream(new System.IO.MemoryStream(data, at, length)));
                at += length;
            }
            return new ImageCollectionStreamer(images.ToArray());
        }
    }

    public class ImageCollectionStreamerConverter : TypeConverter
    {
        public override bool CanConvertFrom(ITypeDescriptorContext context, Type sourceType) =>
            sourceType == typeof(string) || sourceType == typeof(byte[]) || base.CanConvertFrom(context, sourceType);

        public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
        {
            if (value is string s) return ImageCollectionStreamer.FromBytes(Convert.FromBase64String(s.Trim()));
            if (value is byte[] b) return ImageCollectionStreamer.FromBytes(b);
            return base.ConvertFrom(context, culture, value);
        }
    }

    public abstract class BaseToolTipItem
    {
        public int LeftIndent { get; set; }
    }

    public class ToolTipItem : BaseToolTipItem
    {
        public string Text { get; set; } = "";
    }

    public class ToolTipTitleItem : ToolTipItem { }
    public class ToolTipSeparatorItem : BaseToolTipItem { }

    public class ToolTipItemCollection : List<BaseToolTipItem> { }

    /// <summary>A tooltip made of title and text items; bars show its text as the button's tooltip.</summary>
    public class SuperToolTip
    {
        public ToolTipItemCollection Items { get; } = new ToolTipItemCollection();
        public void Setup(SuperToolTipSetupArgs args)
        {
            Items.Clear();
            if (!string.IsNullOrEmpty(args.Title.Text)) Items.Add(new ToolTipTitleItem { Text = args.Title.Text });
            if (!string.IsNullOrEmpty(args.Contents.Text)) Items.Add(new ToolTipItem { Text = args.Contents.Text });
            if (args.ShowFooterSeparator) Items.Add(new ToolTipSeparatorItem());
            if (!string.IsNullOrEmpty(args.Footer.Text)) Items.Add(new ToolTipItem { Text = args.Footer.Text });
        }

        public override string ToString() =>
            string.Join(Environment.NewLine, Items.OfType<ToolTipItem>().Select(i => i.Text).Where(t => !string.IsNullOrEmpty(t)));
    }

    public class SuperToolTipSetupArgs
    {
        public bool ShowFooterSeparator { get; set; }
        public ToolTipItem Footer { get; } = new ToolTipItem();
        public ToolTipItem Title { get; } = new ToolTipTitleItem();
        public ToolTipItem Contents { get; } = new ToolTipItem();
    }
}

namespace DevExpress.LookAndFeel
{
    /// <summary>Skin settings: accepted and ignored.</summary>
    public class UserLookAndFeel
    {
        public string SkinName { get; set; } = "";
    }

    public class DefaultLookAndFeel : Component
    {
        public DefaultLookAndFeel() { }
        public DefaultLookAndFeel(IContainer container) { container?.Add(this); }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
    }
}

namespace DevExpress.Data
{
    public enum SummaryItemType { Sum, Min, Max, Count, Average, Custom, None }
    public enum UnboundColumnType { Bound, Integer, Decimal, DateTime, String, Boolean, Object }
}
