using System;
using System.Windows.Forms;
using System.Collections;

namespace DorteTo
{
/// <summary>
/// Compares two list-view subitems by text, reversing the result for descending order and treating
/// every pair as equal when no order is set.
/// </summary>
public class CN_ListViewColumnSort : IComparer
{

    #region Eigenschaftsvariable

    private int m_sortColumn;

    private SortOrder m_sortOrder;

    private bool bNumeric;

    #endregion

    //*********************************************************************
    //**
    //** Konstruktor mit Sortierungsspalte und Sortierungsreihenfolge
    //**
    //** Parameter : sortColumn - Spalte die Sortiert werden soll
    //**           : SortOrder  - Aufsteigend oder Absteigend
    //**
    public CN_ListViewColumnSort(int sortColumn, SortOrder sortOrder, bool numeric)
    {
        m_sortColumn = sortColumn;

        m_sortOrder = sortOrder;

        bNumeric = numeric;
    }


    //*********************************************************************
    //**
    //** Der Standard Konstruktor, bei keiner Spalte soll sortiert werden
    //**
    public CN_ListViewColumnSort()
    {
        // Column -1 with SortOrder.None means no sorting, so every comparison returns 0.
        m_sortColumn = -1;

        m_sortOrder = SortOrder.None;

        bNumeric = false;
    }

    //*********************************************************************
    //**
    //** Eigenschaften fuer die Sortierungsspalte
    //**
    public int SortColumn
    {
        get { return m_sortColumn; }

        set { m_sortColumn = value; }
    }

    /// <summary>
    /// Eigenschaften fur die Sortierungsreihenfolge
    /// </summary>
    public SortOrder Sorting
    {
        get { return m_sortOrder; }

        set { m_sortOrder = value; }
    }

    //*********************************************************************
    //**
    //** Implementierung von IComparer
    //**
    //**

    /// <summary>
    /// Die Vergleichsoperation, die für die Spaltensortierung verwendet wird.
    /// </summary>
    /// <param name="x">Das erste zu vergleichende Objekt</param>
    /// <param name="y">Das zweite zu vergleichende Objekt</param>
    /// <returns>Die Ergebnis des Vergleiches . "-1" wenn X vor Y steht, "0" 
    /// wenn X und Y gleich sind. "1" wenn X nach Y steht</returns>
    public int Compare(object x, object y)
    {
        int iRC;

        if (!bNumeric)
        {
            // Both arguments must be ListViewSubItem objects; anything else throws
            // InvalidCastException.
            string szx = ((ListViewItem.ListViewSubItem) x).Text;

            string szy = ((ListViewItem.ListViewSubItem) y).Text;

            // The comparison ignores case, so "abc" equals "ABC". It compares characters, not
            // values, so "10" sorts before "9".
            iRC = String.Compare(szx, szy, true);
        }
        else
        {
            iRC = 0;
        }

        if (m_sortOrder == SortOrder.Ascending)
        {
            return iRC;
        }
        else
        {
            if (m_sortOrder == SortOrder.Descending)
            {
                // Negating reverses the order, e.g. 1 becomes -1.
                return (-iRC);
            }
            else
            {
                // Any order other than Ascending or Descending makes all items compare as equal.
                return 0;
            }
        }
    }
    public bool Numeric
    {
        get { return bNumeric; }

        set { bNumeric = value; }
    }

}
}
