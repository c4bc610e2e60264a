/*
 * Loads a chart color palette from a binary palette resource and turns element and series requests
 * into colors; a small margins class that saves itself sits at the end. A palette name goes to
 * ReadSyncPalette for the raw bytes. TrySetNewPalette then parses 49 RGB triples and picks one
 * named section holding 16 series indices and 22 element codes. ResolveColor and GetSeriesColor
 * read those arrays afterward. Serialize either saves the name and reloads it on read, or saves
 * the arrays themselves when the palette came from a resource set.
 */
using System;
using System.Collections;
using System.Drawing;
using System.Drawing.Printing;
using System.Resources;
using System.Windows.Forms;
using SysaVo.ChartFX;
using SysaVo.ChartFX.Base;

namespace SysaVo.ChartFX
{
    ///////////////////////////////////////////////////////////////////
    //
    //  Class:          ColorPalette
    //  Description:    Class that handles the chart palette.
    //

    internal sealed class ColorPalette : IPersistable
    {
    ///////////////////////////////////////////////////////////////////
    // Constants
    //
    internal const short NUM_AREA_COLORS            = (short) 16;

    /// <summary>
    /// Every palette resource starts with this many RGB entries, so the colors fill its first 147
    /// bytes.
    /// </summary>
    internal const short NUM_COLORS_IN_PALETTE      = (short) 49;

    /// <summary>
    /// In each section, the 16 area bytes and these 22 element bytes follow the section name,
    /// making the 38 data bytes skipped for a section that doesn't match.
    /// </summary>
    internal const short NUM_ELEM_COLORS            = (short) 22;

    ///////////////////////////////////////////////////////////////////
    // Variables
    //
    Color[] m_rgColor;
    /// <summary>
    /// Palette indices, one per series slot, which GetSeriesColor reuses in a cycle.
    /// </summary>
    byte[]  m_rgAreaColor;
    /// <summary>
    /// Codes indexed by ElementColor: values below 49 are palette indices, and 245 to 255 select
    /// fixed or system colors in ResolveColor.
    /// </summary>
    byte[]  m_rgElemColor;
    string  m_szName;

    /// <summary>
    /// Set when the bytes came from a resource set instead of a .pal resource; Serialize then saves
    /// the arrays rather than the name.
    /// </summary>
    internal bool fromResources;

    ///////////////////////////////////////////////////////////////////
    // Construction & Destructor
    //    
    public ColorPalette()
    {
    }

    public ColorPalette(string sName)
    {
        SetNewPalette(sName);
    }

    ///////////////////////////////////////////////////////////////////
    // Interface IPersistable implementation
    //    
    void IPersistable.Serialize(bool fWriting, IPersistBase p)
    {
       p.Serialize("User", ref fromResources, false);

       // The arrays are written and read directly here, so restoring needs no reload of the
       // resource set.
       if(fromResources)
       {
          m_rgColor = (Color[])p.Serialize("Colors", m_rgColor, null, ObjFlags.Recursive|ObjFlags.NoEncode);
          m_rgAreaColor = (byte[])p.Serialize("Series", m_rgAreaColor, null, ObjFlags.Recursive|ObjFlags.NoEncode);
          m_rgElemColor = (byte[])p.Serialize("Elem", m_rgElemColor, null, ObjFlags.Recursive|ObjFlags.NoEncode);

          return;
       }

       p.Serialize("Name", ref m_szName, String.Empty);
       if(!fWriting)
       {  
          // Reading by name rebuilds all three arrays, and an unknown name falls back to Default.
          SetNewPalette(m_szName);
       }
    }

    ///////////////////////////////////////////////////////////////////
    // Interface Methods
    //            
    public string Name
    {
        get { return m_szName; }
    }

    public Color ResolveColor(ElementColor elemColor,
                              Color crUserValue)
    {
       if (crUserValue == Color.Empty)
       {
          byte elemColorCode = m_rgElemColor[(int)elemColor];

          if (elemColorCode < NUM_COLORS_IN_PALETTE)
             return m_rgColor[elemColorCode];
          
          // Codes from 49 to 244, and any code not listed, reach the default branch and give
          // black.
          switch (elemColorCode)
          {
             case 255:
                return Color.Transparent;

             case 254:
                return SystemColors.Window;

             case 253:
                return SystemColors.Control;

             case 252:
                return SystemColors.ControlDark;

             case 251:
                return SystemColors.WindowText;

             case 250:
                return SystemColors.ControlText;

             case 249:
                // In high contrast mode both light control shades become the plain control color.
                return SystemInformation.HighContrast
                   ? SystemColors.Control
                   : SystemColors.ControlLight;

             case 248:
                return SystemInformation.HighContrast
                   ? SystemColors.Control
                   : SystemColors.ControlLightLight;

             case 247:
                return SystemColors.ControlDarkDark;

             case 246:
                return SystemColors.ActiveCaption;

             case 245:
                return SystemColors.ActiveCaptionText;

             default:
                return Color.Black;
          }
       }

       // A non-empty user color takes priority over the palette.
       return crUserValue;
    }

    public Color GetSeriesColor(int nSeries)
    {                                                                 
        if (nSeries < 0)
            return Color.Empty;

        // Series wrap around the 16 area slots, e.g. series 17 uses slot 1, whose byte then
        // indexes the 49 colors.
        return m_rgColor[m_rgAreaColor[nSeries % NUM_AREA_COLORS]];
    }

    public Color[] Colors
    {
        get { return m_rgColor; }        
    }

    private byte[] ReadSyncPalette(string szPalette, 
                                   out string szExtraInfo)
    {
       int nStart;
       // Text after the last dot names a section inside the palette: "A.B" loads A.pal and picks
       // section B. With no dot, the first section is used.
       nStart = szPalette.LastIndexOf('.');

       string szPaletteName;
       if(nStart == -1)
       {
          szExtraInfo = null;
          szPaletteName = szPalette;
       }
       else
       {
          szPaletteName = szPalette.Substring(0,nStart);
          szExtraInfo = szPalette.Substring(nStart + 1);
       }

       byte[] rgResource = (byte[])DrawHelpers.LoadResource(szPaletteName + ".pal", true);

       if(rgResource == null)
       {
          try
          {
             // Fallback form: resource set file, resource key and an optional section, separated
             // by bars. With two or more parts, it replaces any section taken from the dot.
             String[] rgPalette = szPalette.Split(new Char[] {'|'});

             if(rgPalette.Length >= 2)
             {
                if(rgPalette.Length >= 3)
                {
                   szExtraInfo = rgPalette[2];
                }
                else
                {
                   szExtraInfo = null;
                }
                ResourceSet resourceSet = new ResourceSet(rgPalette[0]);
                rgResource = (byte[])DrawHelpers.GetResourceObject(resourceSet, rgPalette[1], true);
                fromResources = true;
                resourceSet.Close();
             }
          }
          catch (System.IO.FileNotFoundException)
          {
          }
          catch (System.InvalidCastException)
          {
          }
       }

       // Null when neither source yields bytes, including a missing file or a resource that isn't
       // a byte array.
       return rgResource;
    }

    private void SetNewPalette(string szPalette)
    {
       if(!TrySetNewPalette(szPalette))
       {
          TrySetNewPalette("Default");
       }
    }

    private bool TrySetNewPalette(string szPalette)
    {
       m_szName = szPalette;

       string szExtraInfo;
       byte[] rgResource = ReadSyncPalette(szPalette, out szExtraInfo);

       if(rgResource == null)
       {
          return false;
       }

       m_rgColor = new Color[NUM_COLORS_IN_PALETTE];
       int i, k;
       for(i=k=0; i<NUM_COLORS_IN_PALETTE; i++)
       {
          // Each color is three consecutive bytes read as red, green and blue, so k ends at 147.
          m_rgColor[i] = Color.FromArgb(rgResource[k],rgResource[k+1],rgResource[k+2]);
          k+=3;
       }

       int iResource = rgResource.Length;
       
       // search for extra info
       System.Text.StringBuilder sb = new System.Text.StringBuilder(20);
       for (;;)
       {
          sb.Length = 0;
          // Skips the single separator byte before every section name.
          ++k;

          // Running past the end without a match fails the load, and SetNewPalette then tries
          // Default.
          if (k > iResource)
          {
             return false;
          }

          while (k<iResource && rgResource[k] != '.')
          {
             sb.Append((char)rgResource[k]);
             ++k;
          }
          // Steps over the terminating dot so that k lands on the section's first area byte.
          ++k;

          // The name match ignores case, and a null section accepts the first section.
          if(szExtraInfo == null || String.Compare(sb.ToString(), szExtraInfo, true, System.Globalization.CultureInfo.InvariantCulture) == 0)
          {
             break;
          }
          // Skips the unmatched section's data; the next ++k then skips the following separator.
          k += NUM_AREA_COLORS + NUM_ELEM_COLORS;
       }

       m_rgAreaColor = new byte[NUM_AREA_COLORS];
       for(i=0; i<NUM_AREA_COLORS; i++)
       {
          m_rgAreaColor[i] = rgResource[k++];
       }
       
       int iElemColor = NUM_ELEM_COLORS;
       m_rgElemColor = new byte[iElemColor];
       for(i=0; i<iElemColor; i++)
       {
          m_rgElemColor[i] = rgResource[k++];
       }

       return true;
    }

    internal void ListPaletteNames(string szPalette, ArrayList alList)
    {
       string szExtraInfo;
       byte[] rgResource = ReadSyncPalette(szPalette, out szExtraInfo);

       if(rgResource == null)
          return;
          
       int iResource = rgResource.Length;   

       // skip first portion
       int k = 147;
       
       // search for all info
       System.Text.StringBuilder sb = new System.Text.StringBuilder(20);
       for (;k<iResource;k+=39) // separator + area colors + element colors
       {
          sb.Length = 0;

          k++;
          while (k<iResource && rgResource[k] != '.')
          {
             sb.Append((char)rgResource[k]);
             k++;
          }

          // Each entry is the palette string, a dot and the section name, the form that selects
          // that section.
          alList.Add(szPalette + "." + sb.ToString());
       }
    }

    }

    /// <summary>
    /// Print margins that save themselves, with each side defaulting to 50.
    /// </summary>
    internal class PrintMargins : Margins, IPersistable
    {
       public PrintMargins(int nLeft, int nTop, int nRight, int nBottom)
       : base(nLeft,nTop,nRight,nBottom)
       {
       }

       public PrintMargins(Margins margins)
       : base(margins.Left,margins.Top,margins.Right,margins.Bottom)
       {
       }

       void IPersistable.Serialize(bool fWriting, IPersistBase p)
       {
          // Properties can't be passed by ref, so each side goes through a temporary.
          int nTemp;
          nTemp = Left;
          p.Serialize("Left", ref nTemp, 50);
          Left = (int)nTemp;
          nTemp = Right;
          p.Serialize("Right", ref nTemp, 50);
          Right = (int)nTemp;
          nTemp = Top;
          p.Serialize("Top", ref nTemp, 50);
          Top = nTemp;
          nTemp = Bottom;
          p.Serialize("Bottom", ref nTemp, 50);
          Bottom = (int)nTemp;
       }
   }
}
