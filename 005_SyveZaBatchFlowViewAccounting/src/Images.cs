/*
 * Loads eight icons once from the Images folder of this assembly and shares them as static
 * properties. The row-header converters return some of these icons to the grid.
 */
using System;
using System.Windows.Media.Imaging;

#pragma warning disable IDE0100 // Remove unnecessary equality operator

namespace SyveZa.BatchFlow.View.Accounting
{
  internal static class Images
  {
    /// <summary>
    /// This is a pack URI base, and each property below adds a file name to it. A file that is
    /// missing or renamed only shows up as an error when the image is loaded.
    /// </summary>
    private const string Path = "pack://application:,,,/SyveZa.BatchFlow.View.Accounting;component/Images/";

    /// <summary>
    /// Static initializers run once, on first use of the class, so every binding shares the same
    /// BitmapImage instance.
    /// </summary>
    public static BitmapImage Green { get; } = new BitmapImage(new Uri($"{Path}Green.png"));

    public static BitmapImage Red { get; } = new BitmapImage(new Uri($"{Path}Red.png"));

    public static BitmapImage Yellow { get; } = new BitmapImage(new Uri($"{Path}Yellow.png"));

    public static BitmapImage Safe { get; } = new BitmapImage(new Uri($"{Path}safe.png"));

    public static BitmapImage Attachment { get; } = new BitmapImage(new Uri($"{Path}attachment.png"));

    public static BitmapImage NoAttachment { get; } = new BitmapImage(new Uri($"{Path}attachment_no.png"));

    public static BitmapImage Delete { get; } = new BitmapImage(new Uri($"{Path}delete1.png"));

    public static BitmapImage NoDelete { get; } = new BitmapImage(new Uri($"{Path}delete1_no.png"));
  }
}
