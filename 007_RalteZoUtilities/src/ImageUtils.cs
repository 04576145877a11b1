using System.Drawing;

namespace RalteZo.Utilities;

public static class ImageUtils
{
    /// <summary>Draws the update badge onto the image's bottom-right corner.</summary>
    public static void AddUpdateImage(Image image, Image badge)
    {
        using var graphics = Graphics.FromImage(image);
        graphics.DrawImage(badge, image.Width - badge.Width, image.Height - badge.Height, badge.Width, badge.Height);
    }
}
