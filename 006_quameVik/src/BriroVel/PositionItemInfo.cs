/*
 * Groups, as public fields with no logic, the data for one positioned item: item info, image,
 * image and position rectangles, text with font and color, and content measurements.
 */
using System.Windows.Forms;
using System.Management;
using System.Drawing;
using Microsoft.Win32;
using quameVik.CoreModule;
using quameVik.CoreFoundation;
using quameVik.Cast;

namespace BriroVel
{
    class PositionItemInfo
    {
        public skItemInfo ItemInfo; // 用于保存当前位置图片。
        public Image ItemImage; // 保存图片画面

        public Rectangle ImageRect; // 图片矩形
        public Rectangle PositionRect; // 位置矩形

        public string PositionText;    // 位置文本内容
        public Font TextFont;      // 字体
        public Color TextColor; // 字体颜色

        public int ContentWidth;          // 此内容宽
        public int ContentHeight;          // 此内容高
        /// <summary>
        /// Nothing keeps this in step with ContentWidth and ContentHeight.
        /// </summary>
        public Size ContentSize;      // 此内容大小
        public int LineThickness;       // 每行厚度
    }
}
