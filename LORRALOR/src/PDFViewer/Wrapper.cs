/*
 * Wraps a native PDF viewer library in a managed class that owns one native viewer handle, created
 * in the constructor and released in Dispose. Most public methods check that handle and convert
 * managed arguments into native forms: strings are copied to unmanaged memory, a Graphics object
 * gives up its device context, and bools become 1 or 0. Each then calls one native entry point and
 * swallows any exception, returning false, zero, an empty string or Size.Empty instead. String
 * getters call twice: first for the length, then, after allocating a buffer, for the text. Drawing
 * and printing borrow an HDC from a Graphics object and release it once the native call returns.
 */
using System;
using System.Drawing;
using System.Drawing.Printing;
using System.Runtime.InteropServices;

namespace PDFViewer
{
	/// <summary>
	/// Holds one native viewer through m_hPDFViewer. Once that handle is zero, because creation
	/// failed or Dispose ran, the guarded methods skip the native call and return their defaults.
	/// </summary>
	public class Wrapper : IDisposable
	{
		/// <summary>
		/// Sequential layout keeps x before y, so the struct can be passed by pointer to the native
		/// drawing calls. DrawPage fills it from a System.Drawing.Point or with 0,0.
		/// </summary>
		[StructLayout(LayoutKind.Sequential, CharSet = CharSet.Unicode)]
		private struct POINT
		{
			public int					x;
			public int					y;
		}

		/// <summary>
		/// Four ints in declared order, passed by pointer to the rectangle-based native calls.
		/// </summary>
		[StructLayout(LayoutKind.Sequential, CharSet = CharSet.Unicode)]
		private struct RECT
		{
			public int					left;
			public int					top;
			public int					right;
			public int					bottom;
		}

		/// <summary>
		/// Returned by value from PdfvCiGetPageSize. GetPageSize copies cx into Width and cy into
		/// Height.
		/// </summary>
		[StructLayout(LayoutKind.Sequential, CharSet = CharSet.Unicode)]
		private struct SIZE
		{
			public int					cx;
			public int					cy;
		}

		/// <summary>
		/// Return type of PdfvCiHitTestAnchor. The first name is 0 and each later name takes the
		/// next integer.
		/// </summary>
		private enum LINK_ACTION
		{
			ACTIONTYPE_None = 0,
			ACTIONTYPE_GoTo,
			ACTIONTYPE_GoToR,
			ACTIONTYPE_Launch,
			ACTIONTYPE_URI
		}

		/// <summary>
		/// Passed by reference into the native start-print calls. StartPrint and StartPrintExt set
		/// cbSize from Marshal.SizeOf, copy the document name into unmanaged UTF-16 memory and
		/// leave the other pointers and fwType zero.
		/// </summary>
		[StructLayout(LayoutKind.Sequential, CharSet = CharSet.Unicode)]
		private struct DOCINFO
		{
			public int cbSize;
			public IntPtr pDocName;
			public IntPtr pOutputFile;
			public IntPtr pDataType;
			public UInt32 fwType;
		}

		/// <summary>
		/// Horizontal placement argument of StartPrintExt. StartPrint always passes CIPALIGNH_LEFT.
		/// </summary>
		public enum CIPAPERALIGNH
		{
			CIPALIGNH_LEFT = 0,
			CIPALIGNH_CENTER,
			CIPALIGNH_RIGHT
		}
		/// <summary>
		/// Vertical placement argument of StartPrintExt. StartPrint always passes CIPALIGNV_TOP.
		/// </summary>
		public enum CIPAPERALIGNV
		{
			CIPALIGNV_TOP = 0,
			CIPALIGNV_CENTER,
			CIPALIGNV_BOTTOM
		}

		/// <summary>
		/// Library name shared by every DllImport below. The runtime resolves an entry point only
		/// when it is first called, so a missing library shows up as an exception at that call,
		/// which the catch blocks swallow.
		/// </summary>
		private const string DLL			= "AvsPDFViewerSDK";

		/// <summary>
		/// The native calls exchange booleans as ints. The wrapper treats a result as true only
		/// when it equals exactly 1, so any other nonzero value reads as false.
		/// </summary>
		private const int TRUE				= 1;
		private const int FALSE				= 0;

		/// <summary>
		/// Opaque native viewer handle, where zero means no viewer. The "!= null" checks in each
		/// method compare against that zero pointer.
		/// </summary>
		unsafe private void* m_hPDFViewer;

		#region === Entry Points for /CI/XX ===

		/// <summary>
		/// String arguments go in as pointers to unmanaged memory that the callers allocate and
		/// free. String getters take a buffer pointer with its size, which lets the wrapper first
		/// ask for the length with a null buffer.
		/// </summary>
		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiCreateViewerDocument")]
		unsafe private static extern void* PdfvCiCreateViewerDocument();

		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiDeleteViewerDocument")]
		unsafe private static extern void PdfvCiDeleteViewerDocument(void* viewer);

		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiOpenDocument")]
		unsafe private static extern int PdfvCiOpenDocument(void* viewer, 
			void* fileName, void* password, UInt32 loadStart, 
			void* appName, void* keyName, void* value);

		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiCloseDocument")]
		unsafe private static extern void PdfvCiCloseDocument(void* viewer);
		
		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiStartLoadThread")]
		unsafe private static extern void PdfvCiStartLoadThread(void* viewer);

		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiIsOpen")]
		unsafe private static extern int PdfvCiIsOpen(void* viewer);

		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiIsEnableCopyContents")]
		unsafe private static extern int PdfvCiIsEnableCopyContents(void* viewer);

		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiIsEnablePrintout")]
		unsafe private static extern int PdfvCiIsEnablePrintout(void* viewer);

		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiGetVersion")]
		unsafe private static extern int PdfvCiGetVersion(void* viewer, void* buffer, int size);
        
		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiGetCreationDate")]
		unsafe private static extern int PdfvCiGetCreationDate(void* viewer, void* buffer, int size);
        
		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiGetModifyDate")]
		unsafe private static extern int PdfvCiGetModifyDate(void* viewer, void* buffer, int size);
        
		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiGetTitle")]
		unsafe private static extern int PdfvCiGetTitle(void* viewer, void* buffer, int size);
        
		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiGetAuthor")]
		unsafe private static extern int PdfvCiGetAuthor(void* viewer, void* buffer, int size);
        
		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiGetSubject")]
		unsafe private static extern int PdfvCiGetSubject(void* viewer, void* buffer, int size);
        
		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiGetKeywords")]
		unsafe private static extern int PdfvCiGetKeywords(void* viewer, void* buffer, int size);
        
		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiGetCreator")]
		unsafe private static extern int PdfvCiGetCreator(void* viewer, void* buffer, int size);
        
		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiGetProducer")]
		unsafe private static extern int PdfvCiGetProducer(void* viewer, void* buffer, int size);

		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiGetPageCount")]
		unsafe private static extern int PdfvCiGetPageCount(void* viewer);
        
		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiGetLoadCount")]
		unsafe private static extern int PdfvCiGetLoadCount(void* viewer);
        
		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiGetPageSize")]
		unsafe private static extern SIZE PdfvCiGetPageSize(void* viewer, int pageNo);
        
		/// <summary>
		/// Takes the display origin by pointer. DrawPage passes the address of a stack POINT that
		/// exists only for the duration of the call.
		/// </summary>
		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiDrawPage")]
		unsafe private static extern void PdfvCiDrawPage(void* viewer, int pageNo, void* hdc, 
			POINT* dispOrg, float scale, int drawBg);
        
		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiDrawScalingPage")]
		unsafe private static extern void PdfvCiDrawScalingPage(void* viewer, int pageNo, void* hdc, 
			POINT* dispOrg, float scaleH, float scaleV, int drawBg);

		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiIsSmoothingAvailable")]
		private static extern int PdfvCiIsSmoothingAvailable();

		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiSetSmoothing")]
		unsafe private static extern int PdfvCiSetSmoothing(void* viewer, 
			int text, int lineart, int image);
		
		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiIsCharacterGDI")]
		unsafe private static extern int PdfvCiIsCharacterGDI(void* viewer);

		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiSetCharacterGDI")]
		unsafe private static extern void PdfvCiSetCharacterGDI(void* viewer, int character);

		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiStartPrint")]
		unsafe private static extern int PdfvCiStartPrint(void* viewer, void* hdc, void* devmode, 
			[In] ref DOCINFO docInfo, int paperSelect, int scaling);

		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiEndPrint")]
		unsafe private static extern void PdfvCiEndPrint(void* viewer);

		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiAbortPrint")]
		unsafe private static extern void PdfvCiAbortPrint(void* viewer);

		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiPrintPage")]
		unsafe private static extern void PdfvCiPrintPage(void* viewer, int pageNo, int printMark);
		
		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiStartPrintExt")]
		unsafe private static extern int PdfvCiStartPrintExt(void* viewer, void* hdc, void* devmode, 
			[In] ref DOCINFO docInfo, int paperSelect, int fit, float scale, 
			CIPAPERALIGNH halign, CIPAPERALIGNV valign);

		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiMakeEmfPage")]
		unsafe private static extern int PdfvCiMakeEmfPage(void* viewer, int pageNo, void* fileName, int printMark);
		
		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiMakeBmpPage")]
		unsafe private static extern int PdfvCiMakeBmpPage(void* viewer, int pageNo, int dpi, void* scale, 
			void* fileName, int printMark);
		
		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiMakeBmpRect")]
		unsafe private static extern int PdfvCiMakeBmpRect(void* viewer, int pageNo, int dpi, 
			void* scale, RECT* imageRect, void* fileName, int printMark);

		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiMakeJpegPage")]
		unsafe private static extern int PdfvCiMakeJpegPage(void* viewer, int pageNo, int dpi, 
			void* scale, void* fileName, int printMark);

		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiMakeJPegRect")]
		unsafe private static extern int PdfvCiMakeJPegRect(void* viewer, int pageNo, int dpi, 
			void* scale, RECT* imageRect, void* fileName, int printMark);

		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiMakePngPage")]
		unsafe private static extern int PdfvCiMakePngPage(void* viewer, int pageNo, int dpi, 
			void* scale, void* fileName, int printMark);

		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiMakePngRect")]
		unsafe private static extern int PdfvCiMakePngRect(void* viewer, int pageNo, int dpi, 
			void* scale, RECT* imageRect, void* fileName, int printMark);
		
		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiSetCurrentPage")]
		unsafe private static extern void PdfvCiSetCurrentPage(void* viewer, int pageNo);
		
		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiSetSearchPageCount")]
		unsafe private static extern void PdfvCiSetSearchPageCount(void* viewer, int count);
		
		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiSearchText")]
		unsafe private static extern int PdfvCiSearchText(void* viewer, void* str, 
			int ignoreCase, int ignoreWidth, int reverse);

		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiSearchAll")]
		unsafe private static extern int PdfvCiSearchAll(void* viewer, void* str, 
			int ignoreCase, int ignoreWidth);

		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiSearchNext")]
		unsafe private static extern int PdfvCiSearchNext(void* viewer, int reverse);			
		
		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiClearSearch")]
		unsafe private static extern int PdfvCiClearSearch(void* viewer);

		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiClearCurrentMark")]
		unsafe private static extern void PdfvCiClearCurrentMark(void* viewer);
		
		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiGetSearchPosition")]
		unsafe private static extern int PdfvCiGetSearchPosition(void* viewer, RECT* rect, int bBox);
		
		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiIsSearched")]
		unsafe private static extern int PdfvCiIsSearched(void* viewer);

		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiIsSearchedAll")]
		unsafe private static extern int PdfvCiIsSearchedAll(void* viewer);

		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiGetMarkupCount")]
		unsafe private static extern int PdfvCiGetMarkupCount(void* viewer);

		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiSetSearchedColor")]
		unsafe private static extern void PdfvCiSetSearchedColor(void* viewer, 
			UInt32 selectText, UInt32 selectBack, 
			UInt32 currentText, UInt32 currentBack);
		
		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiGetTextInRect")]
		unsafe private static extern int PdfvCiGetTextInRect(void* viewer, int pageNo, 
			RECT* rect, void* buffer, int size);
		
		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiSetSelectAll")]
		unsafe private static extern int PdfvCiSetSelectAll(void* viewer, int select);
		
		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiGetAllText")]
		unsafe private static extern int PdfvCiGetAllText(void* viewer, void* buffer, int size);
		
		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiSetReverseTextRect")]
		unsafe private static extern void PdfvCiSetReverseTextRect(void* viewer, 
			int pageNo, RECT* rect,  UInt32 text, UInt32 back);
		
		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiGetPageRotation")]
		unsafe private static extern int PdfvCiGetPageRotation(void* viewer, int pageNo);
		
		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiSetPageRotation")]
		unsafe private static extern int PdfvCiSetPageRotation(void* viewer, int pageNo, int rotation);
		
		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiHitTestAnchor")]
		unsafe private static extern LINK_ACTION PdfvCiHitTestAnchor(void* viewer, int pageNo, 
			POINT* mousePos, RECT* anchorRect);
		
		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiGetInternalTarget")]
		unsafe private static extern int PdfvCiGetInternalTarget(void* viewer, RECT* targetRect);

		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiGetExternalUri")]
		unsafe private static extern int PdfvCiGetExternalUri(void* viewer, void* buffer, int size);

		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiSetGenericFont")]
		unsafe private static extern void PdfvCiSetGenericFont(void* viewer, 
			void* script, void* generic, void* fontname);

		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiSetLoadPageCount")]
		unsafe private static extern void PdfvCiSetLoadPageCount(void* viewer, int count);

		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiHasError")]
		unsafe private static extern int PdfvCiHasError(void* viewer);

		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiIsFatalError")]
		unsafe private static extern int PdfvCiIsFatalError(void* viewer);

		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiGetErrorCode")]
		unsafe private static extern UInt16 PdfvCiGetErrorCode(void* viewer);

		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiGetErrorMessage")]
		unsafe private static extern int PdfvCiGetErrorMessage(void* viewer, void* buffer, int size);

		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiAbandonError")]
		unsafe private static extern void PdfvCiAbandonError(void* viewer);

		[DllImport(DLL, CharSet=CharSet.Unicode, EntryPoint = "PdfvCiClearError")]
		unsafe private static extern void PdfvCiClearError(void* viewer);
		#endregion

		/// <summary>
		/// Zeroes the handle before creating the viewer. If the native call throws, such as when
		/// the library cannot be loaded, the object stays usable and every guarded method falls
		/// back to its default result.
		/// </summary>
		unsafe public Wrapper()
		{
			m_hPDFViewer = IntPtr.Zero.ToPointer();
			
			try
			{
				// A zero result from the native create also leaves every guarded method in its
				// no-viewer path.
				m_hPDFViewer = PdfvCiCreateViewerDocument();
			}
			catch (Exception)
			{
			}
		}

		/// <summary>
		/// The explicit IDisposable implementation forwards to the public Dispose, so a using block
		/// or a cast to IDisposable frees the handle as well.
		/// </summary>
		void IDisposable.Dispose()
		{
			Dispose();
		}

		/// <summary>
		/// Closes an open document before deleting the viewer, then zeroes the handle. A second
		/// Dispose call therefore finds zero and does nothing.
		/// </summary>
		unsafe public void Dispose()
		{
			if ((long)m_hPDFViewer != (long)IntPtr.Zero.ToPointer())
			{
				if (IsOpen())
				{
					CloseDocument();
				}
				PdfvCiDeleteViewerDocument(m_hPDFViewer);
				m_hPDFViewer = IntPtr.Zero.ToPointer();
			}
		}

		/// <summary>
		/// Copies each string into unmanaged memory with StringToHGlobalAuto, passes the pointers
		/// with loadStart to the native open call and frees all five buffers afterwards. Returns
		/// true only when the native call yields exactly 1, and false without a viewer.
		/// </summary>
		unsafe public bool OpenDocument(string	fileName, string password, uint loadStart,
										string appName, string keyName, string value)
		{
			bool				ret = false;
			IntPtr				file = IntPtr.Zero;
			IntPtr				pass = IntPtr.Zero;
			IntPtr				app = IntPtr.Zero;
			IntPtr				key = IntPtr.Zero;
			IntPtr				val = IntPtr.Zero;

			try
			{
				if (m_hPDFViewer != null)
				{
					file = Marshal.StringToHGlobalAuto(fileName);
					pass = Marshal.StringToHGlobalAuto(password);
					app = Marshal.StringToHGlobalAuto(appName);
					key = Marshal.StringToHGlobalAuto(keyName);
					val = Marshal.StringToHGlobalAuto(value);
					ret = (PdfvCiOpenDocument(m_hPDFViewer, file.ToPointer(), pass.ToPointer(), 
						loadStart, app.ToPointer(), key.ToPointer(), val.ToPointer()) == TRUE);
				}
				// Frees in reverse order of allocation. When the branch above was skipped, all
				// five pointers are still zero.
				Marshal.FreeHGlobal(val);
				Marshal.FreeHGlobal(key);
				Marshal.FreeHGlobal(app);
				Marshal.FreeHGlobal(pass);
				Marshal.FreeHGlobal(file);
			}
			catch (Exception)
			{
			}
			return ret;
		}

		/// <summary>
		/// Opens a file with a load start of 0, passing empty strings for the password and the
		/// three remaining text arguments.
		/// </summary>
		public bool OpenDocument(string		fileName)
		{
			return OpenDocument(fileName, string.Empty, 0, string.Empty, string.Empty, string.Empty);
		}

		unsafe public void CloseDocument()
		{
			try
			{
				if (m_hPDFViewer != null)
				{
					PdfvCiCloseDocument(m_hPDFViewer);
				}
			}
			catch (Exception)
			{
			}
		}
		/// <summary>
		/// Forwards to the native call when a viewer exists. Nothing is returned, and an exception
		/// is swallowed without being reported.
		/// </summary>
		unsafe public void StartLoadThread()
		{
			try
			{
				if (m_hPDFViewer != null)
				{
					PdfvCiStartLoadThread(m_hPDFViewer);
				}
			}
			catch (Exception)
			{
			}
		}
		/// <summary>
		/// Dispose relies on this result to decide whether CloseDocument must run before the viewer
		/// is deleted.
		/// </summary>
		unsafe public bool IsOpen()
		{
			bool				ret = false;
			
			try
			{
				if (m_hPDFViewer != null)
				{
					ret = (PdfvCiIsOpen(m_hPDFViewer) == TRUE);
				}
			}
			catch (Exception)
			{
			}
			return ret;
		}

		unsafe public bool IsEnableCopyContents()
		{
			bool				ret = false;
			
			try
			{
				if (m_hPDFViewer != null)
				{
					ret = (PdfvCiIsEnableCopyContents(m_hPDFViewer) == TRUE);
				}
			}
			catch (Exception)
			{
			}
			return ret;
		}

		unsafe public bool IsEnablePrintout()
		{
			bool				ret = false;
			
			try
			{
				if (m_hPDFViewer != null)
				{
					ret = (PdfvCiIsEnablePrintout(m_hPDFViewer) == TRUE);
				}
			}
			catch (Exception)
			{
			}
			return ret;
		}
		
		/// <summary>
		/// Passes a null buffer with size 0 to learn the length, allocates size * 2 bytes because
		/// each UTF-16 character takes two, then fetches into that buffer and reads up to the first
		/// null character. A length of 12 allocates 24 bytes. A length of 0 or less leaves the
		/// result as an empty string.
		/// </summary>
		unsafe public string GetVersion()
		{
			string				ret = string.Empty;
			int					size = 0;
			IntPtr				buffer = IntPtr.Zero;
			
			try
			{
				if (m_hPDFViewer != null)
				{
					// This first call only measures. Its result is treated as a character count,
					// not a byte count.
					size = PdfvCiGetVersion(m_hPDFViewer, IntPtr.Zero.ToPointer(), 0);
					if (size > 0)
					{
						buffer = Marshal.AllocHGlobal(size * 2);
						size = PdfvCiGetVersion(m_hPDFViewer, buffer.ToPointer(), size);
						ret = Marshal.PtrToStringAuto(buffer);
						Marshal.FreeHGlobal(buffer);
					}
				}
			}
			catch (Exception)
			{
			}
			return ret;
		}

		/// <summary>
		/// Uses the same length-query, size * 2 allocation, second call and free sequence as
		/// GetVersion.
		/// </summary>
		unsafe public string GetCreationDate()
		{
			string				ret = string.Empty;
			int					size = 0;
			IntPtr				buffer = IntPtr.Zero;
			
			try
			{
				if (m_hPDFViewer != null)
				{
					size = PdfvCiGetCreationDate(m_hPDFViewer, IntPtr.Zero.ToPointer(), 0);
					if (size > 0)
					{
						buffer = Marshal.AllocHGlobal(size * 2);
						size = PdfvCiGetCreationDate(m_hPDFViewer, buffer.ToPointer(), size);
						ret = Marshal.PtrToStringAuto(buffer);
						Marshal.FreeHGlobal(buffer);
					}
				}
			}
			catch (Exception)
			{
			}
			return ret;
		}
		
		/// <summary>
		/// Same two-call pattern as GetVersion, with an empty string when the length is not
		/// positive.
		/// </summary>
		unsafe public string GetModifyDate()
		{
			string				ret = string.Empty;
			int					size = 0;
			IntPtr				buffer = IntPtr.Zero;
			
			try
			{
				if (m_hPDFViewer != null)
				{
					size = PdfvCiGetModifyDate(m_hPDFViewer, IntPtr.Zero.ToPointer(), 0);
					if (size > 0)
					{
						buffer = Marshal.AllocHGlobal(size * 2);
						size = PdfvCiGetModifyDate(m_hPDFViewer, buffer.ToPointer(), size);
						ret = Marshal.PtrToStringAuto(buffer);
						Marshal.FreeHGlobal(buffer);
					}
				}
			}
			catch (Exception)
			{
			}
			return ret;
		}
		/// <summary>
		/// Same two-call pattern as GetVersion.
		/// </summary>
		unsafe public string GetTitle()
		{
			string				ret = string.Empty;
			int					size = 0;
			IntPtr				buffer = IntPtr.Zero;
			
			try
			{
				if (m_hPDFViewer != null)
				{
					size = PdfvCiGetTitle(m_hPDFViewer, IntPtr.Zero.ToPointer(), 0);
					if (size > 0)
					{
						buffer = Marshal.AllocHGlobal(size * 2);
						size = PdfvCiGetTitle(m_hPDFViewer, buffer.ToPointer(), size);
						ret = Marshal.PtrToStringAuto(buffer);
						Marshal.FreeHGlobal(buffer);
					}
				}
			}
			catch (Exception)
			{
			}
			return ret;
		}
		
		/// <summary>
		/// Same two-call pattern as GetVersion.
		/// </summary>
		unsafe public string GetAuthor()
		{
			string				ret = string.Empty;
			int					size = 0;
			IntPtr				buffer = IntPtr.Zero;
			
			try
			{
				if (m_hPDFViewer != null)
				{
					size = PdfvCiGetAuthor(m_hPDFViewer, IntPtr.Zero.ToPointer(), 0);
					if (size > 0)
					{
						buffer = Marshal.AllocHGlobal(size * 2);
						size = PdfvCiGetAuthor(m_hPDFViewer, buffer.ToPointer(), size);
						ret = Marshal.PtrToStringAuto(buffer);
						Marshal.FreeHGlobal(buffer);
					}
				}
			}
			catch (Exception)
			{
			}
			return ret;
		}
		
		/// <summary>
		/// Same two-call pattern as GetVersion.
		/// </summary>
		unsafe public string GetSubject()
		{
			string				ret = string.Empty;
			int					size = 0;
			IntPtr				buffer = IntPtr.Zero;
			
			try
			{
				if (m_hPDFViewer != null)
				{
					size = PdfvCiGetSubject(m_hPDFViewer, IntPtr.Zero.ToPointer(), 0);
					if (size > 0)
					{
						buffer = Marshal.AllocHGlobal(size * 2);
						size = PdfvCiGetSubject(m_hPDFViewer, buffer.ToPointer(), size);
						ret = Marshal.PtrToStringAuto(buffer);
						Marshal.FreeHGlobal(buffer);
					}
				}
			}
			catch (Exception)
			{
			}
			return ret;
		}
		
		/// <summary>
		/// Same two-call pattern as GetVersion.
		/// </summary>
		unsafe public string GetKeywords()
		{
			string				ret = string.Empty;
			int					size = 0;
			IntPtr				buffer = IntPtr.Zero;
			
			try
			{
				if (m_hPDFViewer != null)
				{
					size = PdfvCiGetKeywords(m_hPDFViewer, IntPtr.Zero.ToPointer(), 0);
					if (size > 0)
					{
						buffer = Marshal.AllocHGlobal(size * 2);
						size = PdfvCiGetKeywords(m_hPDFViewer, buffer.ToPointer(), size);
						ret = Marshal.PtrToStringAuto(buffer);
						Marshal.FreeHGlobal(buffer);
					}
				}
			}
			catch (Exception)
			{
			}
			return ret;
		}
		
		/// <summary>
		/// Same two-call pattern as GetVersion.
		/// </summary>
		unsafe public string GetCreator()
		{
			string				ret = string.Empty;
			int					size = 0;
			IntPtr				buffer = IntPtr.Zero;
			
			try
			{
				if (m_hPDFViewer != null)
				{
					size = PdfvCiGetCreator(m_hPDFViewer, IntPtr.Zero.ToPointer(), 0);
					if (size > 0)
					{
						buffer = Marshal.AllocHGlobal(size * 2);
						size = PdfvCiGetCreator(m_hPDFViewer, buffer.ToPointer(), size);
						ret = Marshal.PtrToStringAuto(buffer);
						Marshal.FreeHGlobal(buffer);
					}
				}
			}
			catch (Exception)
			{
			}
			return ret;
		}
		
		/// <summary>
		/// Same two-call pattern as GetVersion.
		/// </summary>
		unsafe public string GetProducer()
		{
			string				ret = string.Empty;
			int					size = 0;
			IntPtr				buffer = IntPtr.Zero;
			
			try
			{
				if (m_hPDFViewer != null)
				{
					size = PdfvCiGetProducer(m_hPDFViewer, IntPtr.Zero.ToPointer(), 0);
					if (size > 0)
					{
						buffer = Marshal.AllocHGlobal(size * 2);
						size = PdfvCiGetProducer(m_hPDFViewer, buffer.ToPointer(), size);
						ret = Marshal.PtrToStringAuto(buffer);
						Marshal.FreeHGlobal(buffer);
					}
				}
			}
			catch (Exception)
			{
			}
			return ret;
		}

		/// <summary>
		/// Returns 0 when no viewer exists or the call throws. A 0 therefore does not by itself
		/// show that the document has no pages.
		/// </summary>
		unsafe public int GetPageCount()
		{
			int					ret = 0;
			
			try
			{
				if (m_hPDFViewer != null)
				{
					ret = PdfvCiGetPageCount(m_hPDFViewer);
				}
			}
			catch (Exception)
			{
			}
			return ret;
		}

		/// <summary>
		/// Falls back to 0 in the same cases as GetPageCount.
		/// </summary>
		unsafe public int GetLoadCount()
		{
			int					ret = 0;
			
			try
			{
				if (m_hPDFViewer != null)
				{
					ret = PdfvCiGetLoadCount(m_hPDFViewer);
				}
			}
			catch (Exception)
			{
			}
			return ret;
		}
		
		/// <summary>
		/// Converts the native SIZE into a System.Drawing.Size. Without a viewer, or on an
		/// exception, the result is Size.Empty, that is 0 by 0.
		/// </summary>
		unsafe public Size GetPageSize(int		pageNo)
		{
			Size				ret = Size.Empty;

			try
			{
				if (m_hPDFViewer != null)
				{
					SIZE sz = PdfvCiGetPageSize(m_hPDFViewer, pageNo);
					ret.Width = sz.cx;
					ret.Height = sz.cy;
				}
			}
			catch (Exception)
			{
			}
			return ret;
		}

		/// <summary>
		/// Borrows the Graphics object's device context for the native draw. GetHdc runs before the
		/// handle check and ReleaseHdc after the try, so the context is released even when no
		/// viewer exists or the native call throws. While the context is held, the Graphics object
		/// cannot be used for its own drawing.
		/// </summary>
		unsafe public void DrawPage(int		pageNo, Graphics		g,
									Point	dispOrg, float scale, bool	drawBg)
		{
			IntPtr				hdc = g.GetHdc();

			try
			{
				if (m_hPDFViewer != null)
				{
					POINT	org;
					org.x = dispOrg.X;
					org.y = dispOrg.Y;
					// The origin lives on the stack, so its address is valid only for this call.
					// drawBg is sent as 1 or 0.
					PdfvCiDrawPage(m_hPDFViewer, pageNo, hdc.ToPointer(), &org, scale, drawBg ? 1 : 0);
				}
			}
			catch (Exception)
			{
			}
			g.ReleaseHdc(hdc);
		}

		/// <summary>
		/// Same as the DrawPage overload above, with the origin fixed at 0,0.
		/// </summary>
		unsafe public void DrawPage(int pageNo, Graphics g, float scale, bool drawBg)
		{
			IntPtr				hdc = g.GetHdc();

			try
			{
				if (m_hPDFViewer != null)
				{
					POINT	org;
					org.x = 0;
					org.y = 0;
					PdfvCiDrawPage(m_hPDFViewer, pageNo, hdc.ToPointer(), &org, scale, drawBg ? 1 : 0);
				}
			}
			catch (Exception)
			{
			}
			g.ReleaseHdc(hdc);
		}
		/// <summary>
		/// Sends separate horizontal and vertical scale factors instead of one scale. The HDC is
		/// borrowed and released the same way as in DrawPage.
		/// </summary>
		unsafe public void DrawScalingPage(int pageNo,	Graphics g, 
										   Point dispOrg, float scaleH, float scaleV, bool drawBg)
		{
			IntPtr				hdc = g.GetHdc();

			try
			{
				if (m_hPDFViewer != null)
				{
					POINT	org;
					org.x =  dispOrg.X;
					org.y =  dispOrg.Y;
					PdfvCiDrawScalingPage(m_hPDFViewer, pageNo, hdc.ToPointer(), &org, 
						scaleH, scaleV, drawBg ? 1 : 0);
				}
			}
			catch (Exception)
			{
			}
			g.ReleaseHdc(hdc);
		}

		/// <summary>
		/// Same as the DrawScalingPage overload above, with the origin fixed at 0,0.
		/// </summary>
		unsafe public void DrawScalingPage(int pageNo, Graphics g, 
										   float scaleH, float scaleV, bool drawBg)
		{
			IntPtr				hdc = g.GetHdc();

			try
			{
				if (m_hPDFViewer != null)
				{
					POINT	org;
					org.x =  0;
					org.y =  0;
					PdfvCiDrawScalingPage(m_hPDFViewer, pageNo, hdc.ToPointer(), &org, 
						scaleH, scaleV, drawBg ? 1 : 0);
				}
			}
			catch (Exception)
			{
			}
			g.ReleaseHdc(hdc);
		}

		/// <summary>
		/// Needs no viewer handle, so it can be called even when creation failed. False also covers
		/// an exception from the native call.
		/// </summary>
		public bool IsSmoothingAvailable()
		{
			bool				ret = false;

			try
			{
				ret = PdfvCiIsSmoothingAvailable() == TRUE;
			}
			catch (Exception)
			{
			}
			return ret;
		}
		
		/// <summary>
		/// Maps each bool to 1 or 0 and reports success only when the native call returns exactly
		/// 1.
		/// </summary>
		unsafe public bool SetSmoothing(bool text, bool lineart, bool image)
		{
			bool				ret = false;
			
			try
			{
				if (m_hPDFViewer != null)
				{
					ret = (PdfvCiSetSmoothing(m_hPDFViewer, 
							text ? TRUE : FALSE, 
							lineart ? TRUE : FALSE, 
							image ? TRUE : FALSE) == TRUE);
				}
			}
			catch (Exception)
			{
			}
			return ret;
		}
		
		/// <summary>
		/// Returns false without a viewer, so a false result does not tell a missing viewer from a
		/// viewer with the setting off.
		/// </summary>
		unsafe public bool IsCharacterGDI()
		{
			bool				ret = false;
			
			try
			{
				if (m_hPDFViewer != null)
				{
					ret = (PdfvCiIsCharacterGDI(m_hPDFViewer) == TRUE);
				}
			}
			catch (Exception)
			{
			}
			return ret;
		}

		/// <summary>
		/// Sends the flag as 1 or 0. Nothing is returned to confirm the change.
		/// </summary>
		unsafe public void SetCharacterGDI(bool character)
		{
			try
			{
				if (m_hPDFViewer != null)
				{
					PdfvCiSetCharacterGDI(m_hPDFViewer, character ? TRUE : FALSE);
				}
			}
			catch (Exception)
			{
			}
		}

		/// <summary>
		/// Starts a print job through the extended native call with fit turned off and the page
		/// aligned left and top. Only paper selection and scale come from the caller. The document
		/// name buffer and the borrowed HDC are released after the call, whatever its outcome.
		/// </summary>
		unsafe public bool StartPrint(Graphics g, PrinterSettings settings, 
			string documentName, bool paperSelect, float scale)
		{
			bool				ret = false;
			IntPtr				hdc = g.GetHdc();
			DOCINFO				docInfo;

			docInfo = new DOCINFO();
			docInfo.cbSize = Marshal.SizeOf(docInfo);
			docInfo.pDocName = Marshal.StringToHGlobalUni(documentName);
			docInfo.pOutputFile = IntPtr.Zero;		//ファイルが指定されていると印刷ダイアログが表示されない
			docInfo.pDataType = IntPtr.Zero;
			docInfo.fwType = 0;

			try
			{
				if (m_hPDFViewer != null)
				{
					CIPAPERALIGNH	h_align = CIPAPERALIGNH.CIPALIGNH_LEFT;
					CIPAPERALIGNV	v_align = CIPAPERALIGNV.CIPALIGNV_TOP;
					// The DEVMODE handle from the PrinterSettings carries the chosen printer
					// settings into the native call along with the DOCINFO.
					ret = (PdfvCiStartPrintExt(m_hPDFViewer, hdc.ToPointer(), 
						settings.GetHdevmode().ToPointer(), 
						ref docInfo, paperSelect ? TRUE : FALSE,
						FALSE, 
						scale,
						h_align, v_align) == TRUE);
				}
			}
			catch (Exception)
			{
			}
			// Freed after the try, so the name buffer is released even when no viewer exists or
			// the call throws.
			Marshal.FreeHGlobal(docInfo.pDocName);
			g.ReleaseHdc(hdc);
			return ret;			
		}
		/// <summary>
		/// Defaults to paper selection on and a scale of 1.0.
		/// </summary>
		public bool StartPrint(Graphics g, PrinterSettings settings, string documentName)
		{
			return StartPrint(g, settings, documentName, true, 1.0f);
		}

		/// <summary>
		/// The wrapper keeps no print state of its own. Calling EndPrint or AbortPrint after a
		/// successful start is left to the caller and the native library.
		/// </summary>
		unsafe public void EndPrint()
		{
			try
			{
				if (m_hPDFViewer != null)
				{
					PdfvCiEndPrint(m_hPDFViewer);
				}
			}
			catch (Exception)
			{
			}
		}

		unsafe public void AbortPrint()
		{
			try
			{
				if (m_hPDFViewer != null)
				{
					PdfvCiAbortPrint(m_hPDFViewer);
				}
			}
			catch (Exception)
			{
			}
		}

		/// <summary>
		/// Sends printMark as 1 or 0. The overload below passes false.
		/// </summary>
		unsafe public void PrintPage(int pageNo, bool printMark)
		{
			try
			{
				if (m_hPDFViewer != null)
				{
					PdfvCiPrintPage(m_hPDFViewer, pageNo, printMark ? TRUE : FALSE);
				}
			}
			catch (Exception)
			{
			}

		}
		public void PrintPage(int pageNo)
		{
			PrintPage(pageNo, false);
		}
		

		/// <summary>
		/// Exposes every option of the native extended print start, passing fit, scale and both
		/// alignments through unchanged. DOCINFO is built the same way as in StartPrint.
		/// </summary>
		unsafe public bool StartPrintExt(Graphics g, PrinterSettings settings, 
			string documentName, bool paperSelect, bool fit, float scale,
			CIPAPERALIGNH halign, CIPAPERALIGNV valign)
		{
			bool				ret = false;
			IntPtr				hdc = g.GetHdc();
			DOCINFO				docInfo;
			
			docInfo = new DOCINFO();
			docInfo.cbSize = Marshal.SizeOf(docInfo);
			docInfo.pDocName = Marshal.StringToHGlobalUni(documentName);
			docInfo.pOutputFile = IntPtr.Zero;		//ファイルが指定されていると印刷ダイアログが表示されない
			docInfo.pDataType = IntPtr.Zero;
			docInfo.fwType = 0;

			try
			{
				if (m_hPDFViewer != null)
				{
					ret = (PdfvCiStartPrintExt(m_hPDFViewer, hdc.ToPointer(), 
						settings.GetHdevmode().ToPointer(), 
						ref docInfo, 
						paperSelect ? TRUE : FALSE,
						fit ? TRUE : FALSE, 
						scale,
						halign, valign) == TRUE);
				}
			}
			catch (Exception)
			{
			}
			// Here the name buffer is freed and, as in StartPrint, the hdc from GetHdc is
			// released.
			Marshal.FreeHGlobal(docInfo.pDocName);
			g.ReleaseHdc(hdc);
			return ret;			
		}

		/// <summary>
		/// Forwards the count to the native side when a viewer exists. Nothing is returned.
		/// </summary>
		unsafe public void SetLoadPageCount(int count)
		{
			try
			{
				if (m_hPDFViewer != null)
				{
					PdfvCiSetLoadPageCount(m_hPDFViewer, count);
				}
			}
			catch (Exception)
			{
			}					
		}

		/// <summary>
		/// HasError, IsFatalError and GetErrorCode all fall back to false or 0 without a viewer.
		/// They cannot tell an error-free viewer from a missing one.
		/// </summary>
		unsafe public bool HasError()
		{
			bool				has = false;
			try
			{
				if (m_hPDFViewer != null)
				{
					has = (PdfvCiHasError(m_hPDFViewer) == TRUE);
				}
			}
			catch (Exception)
			{
			}
			return has;
		}

		unsafe public bool IsFatalError()
		{
			bool				fatal = false;
			try
			{
				if (m_hPDFViewer != null)
				{
					fatal = (PdfvCiIsFatalError(m_hPDFViewer) == TRUE);
				}
			}
			catch (Exception)
			{
			}
			return fatal;
		}

		/// <summary>
		/// Returns 0 without a viewer or on an exception.
		/// </summary>
		unsafe public UInt16 GetErrorCode()
		{
			UInt16				code = 0;
			try
			{
				if (m_hPDFViewer != null)
				{
					code = PdfvCiGetErrorCode(m_hPDFViewer);
				}
			}
			catch (Exception)
			{
			}
			return code;
		}

		/// <summary>
		/// Uses the same length-then-fetch pattern as GetVersion, and gives an empty string when
		/// the native side reports no positive length.
		/// </summary>
		unsafe public string GetErrorMessage()
		{
			string				ret = string.Empty;
			int					size = 0;
			IntPtr				buffer = IntPtr.Zero;
			
			try
			{
				if (m_hPDFViewer != null)
				{
					size = PdfvCiGetErrorMessage(m_hPDFViewer, IntPtr.Zero.ToPointer(), 0);
					if (size > 0)
					{
						buffer = Marshal.AllocHGlobal(size * 2);
						size = PdfvCiGetErrorMessage(m_hPDFViewer, buffer.ToPointer(), size);
						ret = Marshal.PtrToStringAuto(buffer);
						Marshal.FreeHGlobal(buffer);
					}
				}
			}
			catch (Exception)
			{
			}
			return ret;
		}

		/// <summary>
		/// Forwards to the native call when a viewer exists, returning nothing and swallowing
		/// exceptions.
		/// </summary>
		unsafe public void AbandonError()
		{
			try
			{
				if (m_hPDFViewer != null)
				{
					PdfvCiAbandonError(m_hPDFViewer);
				}
			}
			catch (Exception)
			{
			}
		}

		/// <summary>
		/// Forwards to the native call when a viewer exists, returning nothing and swallowing
		/// exceptions.
		/// </summary>
		unsafe public void ClearError()
		{
			try
			{
				if (m_hPDFViewer != null)
				{
					PdfvCiClearError(m_hPDFViewer);
				}
			}
			catch (Exception)
			{
			}
		}

		/// <summary>
		/// Renders one page to a file through the native BMP call. A scale below 1 is sent as zoom
		/// text with dpi unchanged. A scale of 1 or more raises dpi instead and sends the zoom text
		/// "100%". With dpi 96, scale 2 gives dpi 192 and zoom "100%", while scale 0.5 keeps dpi 96
		/// and sends "0.5".
		/// </summary>
		unsafe public bool MakeBmpPage(int pageNo, int dpi, float scale, string fileName, bool printMark)
		{
			bool				ret = false;
			IntPtr				file = IntPtr.Zero;
			IntPtr				scl = IntPtr.Zero;
			// Default zoom text, kept whenever scale is 1 or more.
			string				zoom = "100%";
			
			if(scale < 1f) {
				// The text uses the invariant culture, so 0.5 is always written as "0.5".
				zoom = scale.ToString(System.Globalization.CultureInfo.InvariantCulture);
			}
			else {
				// The cast truncates toward zero: dpi 72 at scale 1.3 gives 93.6 and so 93.
				dpi = (int)(dpi * scale);
			}
			try
			{
				if (m_hPDFViewer != null)
				{
					file = Marshal.StringToHGlobalAuto(fileName);
					scl = Marshal.StringToHGlobalAuto(zoom);

					ret = (PdfvCiMakeBmpPage(m_hPDFViewer, pageNo, dpi, scl.ToPointer(),
						file.ToPointer(), printMark ? TRUE : FALSE) == TRUE);
				}
			}
			catch (Exception)
			{
			}
			// Both buffers are freed after the try. When no viewer exists they are still zero from
			// their declarations.
			Marshal.FreeHGlobal(scl);
			Marshal.FreeHGlobal(file);
			return ret;
		}
	}
}
