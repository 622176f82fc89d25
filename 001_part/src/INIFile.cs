using System.Text;
using System.Runtime.InteropServices;
using System;
using System.Windows.Forms;

/// <summary>
/// Ini文件操作
/// </summary>
public sealed class IniFile
{

	/// <summary>
	/// Ini文件名（带完整路径）
	/// </summary>
	private string path = null;

	/// <summary>
	/// 读取INI文件
	/// </summary>
	[DllImport("kernel32")]
	private static extern int GetPrivateProfileString(string section, string key,
		string def, StringBuilder retVal, int size, string filePath);

	/// <summary>
	/// 写INI文件
	/// </summary>
	[DllImport("kernel32")]
	private static extern int WritePrivateProfileString(string section, string key,
		string val, string filePath);

	/// <summary>
	/// 为fileName文件创建一个Ini对象
	/// </summary>
	/// <param name="fileName">ini文件名</param>
	public IniFile(string fileName)
	{
		this.path = fileName;
	}
	public IniFile()
	{
		// The default file sits in a configs folder beside the executable, named after the
		// product.
		path = Application.StartupPath + "\\configs\\" + Application.ProductName + ".ini";
	}
	/// <summary>
	/// 写Ini文件
	/// </summary>
	/// <param name="section">节点</param>
	/// <param name="key">关键词</param>
	/// <param name="val">关键词内容</param>
	public void WriteSetting(string section, string key, string val)
	{
		// An empty value still writes the key, leaving it present but blank.
		if (val == string.Empty)
			WritePrivateProfileString(section, key, string.Empty, this.path);
		else
		{
			// Surrounding whitespace is trimmed before storing.
			val = val.Trim();
			WritePrivateProfileString(section, key, val, this.path);
		}
	}
	/// <summary>
	/// 读取Ini文件
	/// </summary>
	/// <param name="section">节点</param>
	/// <param name="key">关键词</param>
	/// <param name="def">默认值</param>
	/// <returns></returns>
	public string ReadSetting(string section, string key, string def)
	{
		StringBuilder temp = new StringBuilder(256);
		// The 256-character buffer caps the result, so longer stored values come back cut to 255
		// characters.
		GetPrivateProfileString(section, key, def, temp, 256, this.path);
		return temp.ToString();
	}
}
