// Stand-in for the Active Directory domain controller that 035_eyeShareActiveDirectory binds to and
// searches over LDAP (System.DirectoryServices): a plain LDAP server on 127.0.0.1 (port AD_PORT,
// default 389) serving the entries of directory.json. The LDAP messages are read and written by the
// ldapjs package. A bind takes a distinguished name, a bare account name (sAMAccountName), name@domain
// or DOMAIN\name with the account's password, as the directory accepts them; searches need a bind.
const net = require('net')
const fs = require('fs')
const path = require('path')
const Parser = require('ldapjs/lib/messages/parser')
const { BindResponse, SearchResultEntry, SearchResultDone, SearchRequest, BindRequest } = require('@ldapjs/messages')
const Attribute = require('@ldapjs/attribute')
const { parseString } = require('@ldapjs/filter')

const norm = dn => dn.split(',').map(part => part.trim()).join(',').toLowerCase()
const file = process.argv[2] || path.join(__dirname, 'directory.json')
const entries = JSON.parse(fs.readFileSync(file, 'utf8')).entries.map((entry, index) => {
  const attributes = { distinguishedName: entry.dn, name: entry.dn.split(',')[0].split('=')[1], uSNCreated: String(index + 1) }
  for (const [key, value] of Object.entries(entry)) if (key !== 'dn') attributes[key] = value
  return { dn: entry.dn, key: norm(entry.dn), attributes }
})
const value = (entry, name) => {
  const key = Object.keys(entry.attributes).find(k => k.toLowerCase() === name.toLowerCase())
  return key && entry.attributes[key]
}

function account (name) {
  const bare = name.toLowerCase().replace(/^.*\\/, '').replace(/@.*$/, '')
  return entries.find(entry => entry.key === norm(name) ||
    (value(entry, 'unicodePwd') !== undefined && String(value(entry, 'sAMAccountName')).toLowerCase() === bare))
}

// scope 0: the base entry, 1: its children, 2: the base entry and everything under it
function inScope (entry, base, scope) {
  if (entry.key === base) return scope !== 1
  if (scope === 0 || !entry.key.endsWith(',' + base)) return false
  return scope === 2 || entry.key.split(',').length === base.split(',').length + 1
}

function search (request, send) {
  const base = norm(request.baseObject.toString())
  if (!entries.some(entry => entry.key === base)) return 32
  // Attribute names and values compare without regard to case, as the directory does.
  const filter = parseString(request.filter.toString().toLowerCase())
  const wanted = request.attributes.map(a => a.toLowerCase())
  for (const entry of entries) {
    if (!inScope(entry, base, request.scope)) continue
    const lower = {}
    for (const [key, v] of Object.entries(entry.attributes)) lower[key.toLowerCase()] = [].concat(v).map(x => String(x).toLowerCase())
    if (!filter.matches(lower, false)) continue
    const attributes = Object.entries(entry.attributes)
      .filter(([key]) => key !== 'unicodePwd' && (wanted.length === 0 || wanted.includes('*') || wanted.includes(key.toLowerCase())))
      .map(([type, values]) => new Attribute({ type, values: [].concat(values) }))
    send(new SearchResultEntry({ messageId: request.messageId, objectName: entry.dn, attributes }))
  }
  return 0
}

const server = net.createServer(socket => {
  const parser = new Parser()
  let bound = null
  parser.on('message', request => {
    if (request instanceof BindRequest) {
      const entry = request.name ? account(request.name) : null
      if (!request.name && !request.credentials) bound = null
      else if (entry && value(entry, 'unicodePwd') === request.credentials) bound = entry
      else {
        bound = null
        return socket.write(new BindResponse({ messageId: request.messageId, status: 49, diagnosticMessage: 'invalid credentials' }).toBer().buffer)
      }
      socket.write(new BindResponse({ messageId: request.messageId, status: 0 }).toBer().buffer)
    } else if (request instanceof SearchRequest) {
      const status = bound ? search(request, entry => socket.write(entry.toBer().buffer)) : 1
      socket.write(new SearchResultDone({ messageId: request.messageId, status,
        diagnosticMessage: status === 1 ? 'a successful bind must be completed on the connection' : status ? 'no such object' : '' }).toBer().buffer)
    } else if (request.type === 'UnbindRequest') socket.end()
  })
  parser.on('error', () => socket.destroy())
  socket.on('data', data => parser.write(data))
  socket.on('error', () => {})
})
server.listen(+(process.env.AD_PORT || 389), '127.0.0.1')
