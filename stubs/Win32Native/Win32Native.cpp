// Stand-in for the Windows system functions that XGem300ProNet reaches through DllImport
// ("kernel32", "user32"), which do not exist on this machine. Mono maps both names to this
// library (XGem300ProNet.dll.config). It holds:
//  - the private-profile functions behind XIniFile: GetPrivateProfileString, GetPrivateProfileInt
//    and WritePrivateProfileString read and write a real INI file ([Section] lines, key=value
//    lines, ';' comments; section and key names match without regard to case);
//  - the named events of Win32.OpenEvent/CreateEvent/CloseHandle: a table of named events inside
//    this process (create, open by name, close; a name lives while a handle to it is open);
//  - FindWindow: there is no Windows desktop here, so no top-level window is ever found (0).
#include <cctype>
#include <cstdint>
#include <cstdlib>
#include <cstring>
#include <fstream>
#include <map>
#include <mutex>
#include <sstream>
#include <string>
#include <vector>

namespace
{
    std::mutex g_lock;

    std::string Trim(const std::string& s)
    {
        size_t b = 0, e = s.size();
        while (b < e && std::isspace((unsigned char)s[b])) b++;
        while (e > b && std::isspace((unsigned char)s[e - 1])) e--;
        return s.substr(b, e - b);
    }

    bool SameName(const std::string& a, const std::string& b)
    {
        if (a.size() != b.size()) return false;
        for (size_t i = 0; i < a.size(); i++)
            if (std::tolower((unsigned char)a[i]) != std::tolower((unsigned char)b[i])) return false;
        return true;
    }

    std::vector<std::string> ReadLines(const char* file)
    {
        std::vector<std::string> lines;
        std::ifstream in(file, std::ios::binary);
        std::string line;
        while (std::getline(in, line))
        {
            if (!line.empty() && line[line.size() - 1] == '\r') line.erase(line.size() - 1);
            lines.push_back(line);
        }
        return lines;
    }

    // Section name of a "[name]" line, or false for any other line.
    bool SectionOf(const std::string& line, std::string& name)
    {
        std::string t = Trim(line);
        if (t.size() < 2 || t[0] != '[') return false;
        size_t close = t.find(']');
        if (close == std::string::npos) return false;
        name = Trim(t.substr(1, close - 1));
        return true;
    }

    // Key and value of a "key=value" line, or false for comments and other lines.
    bool KeyOf(const std::string& line, std::string& key, std::string& value)
    {
        std::string t = Trim(line);
        if (t.empty() || t[0] == ';') return false;
        size_t eq = t.find('=');
        if (eq == std::string::npos) return false;
        key = Trim(t.substr(0, eq));
        value = Trim(t.substr(eq + 1));
        return true;
    }

    bool FindValue(const char* section, const char* key, const char* file, std::string& value)
    {
        std::vector<std::string> lines = ReadLines(file);
        bool inSection = false;
        std::string name, k, v;
        for (size_t i = 0; i < lines.size(); i++)
        {
            if (SectionOf(lines[i], name)) { inSection = SameName(name, section); continue; }
            if (inSection && KeyOf(lines[i], k, v) && SameName(k, key))
            {
                // A value written in matching quotes is given back without them.
                if (v.size() >= 2 && (v[0] == '"' || v[0] == '\'') && v[v.size() - 1] == v[0])
                    v = v.substr(1, v.size() - 2);
                value = v;
                return true;
            }
        }
        return false;
    }

    struct NamedEvent
    {
        std::string name;
        bool manualReset;
        bool signaled;
        int handles;
    };

    std::map<intptr_t, NamedEvent*> g_handles;
    intptr_t g_lastHandle = 0;

    intptr_t NewHandle(NamedEvent* ev)
    {
        ev->handles++;
        g_handles[++g_lastHandle] = ev;
        return g_lastHandle;
    }

    NamedEvent* FindEvent(const std::string& name)
    {
        for (std::map<intptr_t, NamedEvent*>::iterator it = g_handles.begin(); it != g_handles.end(); ++it)
            if (!name.empty() && it->second->name == name) return it->second;
        return 0;
    }
}

extern "C"
{
    unsigned int GetPrivateProfileString(const char* lpAppName, const char* lpKeyName, const char* lpDefault,
                                         char* lpReturnedString, unsigned int nSize, const char* lpFileName)
    {
        if (lpReturnedString == 0 || nSize == 0) return 0;
        std::string value;
        std::lock_guard<std::mutex> guard(g_lock);
        if (lpAppName == 0 || lpKeyName == 0 || lpFileName == 0 || !FindValue(lpAppName, lpKeyName, lpFileName, value))
            value = lpDefault == 0 ? "" : Trim(lpDefault);
        size_t n = value.size() < nSize - 1 ? value.size() : nSize - 1;
        std::memcpy(lpReturnedString, value.data(), n);
        lpReturnedString[n] = 0;
        return (unsigned int)n;
    }

    unsigned int GetPrivateProfileInt(const char* lpAppName, const char* lpKeyName, int nDefault, const char* lpFileName)
    {
        std::string value;
        std::lock_guard<std::mutex> guard(g_lock);
        if (lpAppName == 0 || lpKeyName == 0 || lpFileName == 0 || !FindValue(lpAppName, lpKeyName, lpFileName, value))
            return (unsigned int)nDefault;
        // Like the Windows function: the leading digits count, anything else reads as 0.
        return (unsigned int)std::strtol(value.c_str(), 0, 10);
    }

    // A null key removes the whole section; a null value removes the key; otherwise the key is
    // set, adding the section and the file when they are missing.
    int WritePrivateProfileString(const char* lpAppName, const char* lpKeyName, const char* lpString, const char* lpFileName)
    {
        if (lpAppName == 0 || lpFileName == 0) return 0;
        std::lock_guard<std::mutex> guard(g_lock);
        std::vector<std::string> lines = ReadLines(lpFileName);
        std::vector<std::string> out;
        bool inSection = false, sectionSeen = false, done = false;
        std::string name, k, v;
        for (size_t i = 0; i < lines.size(); i++)
        {
            if (SectionOf(lines[i], name))
            {
                if (inSection && !done && lpKeyName != 0 && lpString != 0)
                {
                    // The key was not in its section: add it after the section's last value line.
                    size_t at = out.size();
                    while (at > 0 && Trim(out[at - 1]).empty()) at--;
                    out.insert(out.begin() + at, std::string(lpKeyName) + "=" + lpString);
                    done = true;
                }
                inSection = SameName(name, lpAppName);
                if (inSection) sectionSeen = true;
                if (inSection && lpKeyName == 0) { done = true; continue; }
                out.push_back(lines[i]);
                continue;
            }
            if (inSection && lpKeyName == 0) continue;
            if (inSection && !done && KeyOf(lines[i], k, v) && SameName(k, lpKeyName))
            {
                if (lpString != 0) out.push_back(k + "=" + lpString);
                done = true;
                continue;
            }
            out.push_back(lines[i]);
        }
        if (!done && lpKeyName != 0 && lpString != 0)
        {
            if (!sectionSeen) out.push_back(std::string("[") + lpAppName + "]");
            out.push_back(std::string(lpKeyName) + "=" + lpString);
        }
        std::ofstream file(lpFileName, std::ios::binary | std::ios::trunc);
        if (!file) return 0;
        for (size_t i = 0; i < out.size(); i++) file << out[i] << "\n";
        return file.good() ? 1 : 0;
    }

    // Opens an event made earlier under lpName; 0 when there is none.
    intptr_t OpenEvent(unsigned int dwDesiredAccess, int bInheritHandle, const char* lpName)
    {
        std::lock_guard<std::mutex> guard(g_lock);
        NamedEvent* ev = FindEvent(lpName == 0 ? "" : lpName);
        return ev == 0 ? 0 : NewHandle(ev);
    }

    // Makes a new event, or opens the one that already carries lpName.
    intptr_t CreateEvent(void* lpEventAttributes, int bManualReset, int bInitialState, const char* lpName)
    {
        std::lock_guard<std::mutex> guard(g_lock);
        NamedEvent* ev = FindEvent(lpName == 0 ? "" : lpName);
        if (ev == 0)
        {
            ev = new NamedEvent();
            ev->name = lpName == 0 ? "" : lpName;
            ev->manualReset = bManualReset != 0;
            ev->signaled = bInitialState != 0;
            ev->handles = 0;
        }
        return NewHandle(ev);
    }

    int CloseHandle(intptr_t hObject)
    {
        std::lock_guard<std::mutex> guard(g_lock);
        std::map<intptr_t, NamedEvent*>::iterator it = g_handles.find(hObject);
        if (it == g_handles.end()) return 0;
        NamedEvent* ev = it->second;
        g_handles.erase(it);
        if (--ev->handles == 0) delete ev;
        return 1;
    }

    int FindWindow(const char* lpClassName, const char* lpWindowName)
    {
        return 0;
    }
}
